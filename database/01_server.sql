-- What the program asks of SQL Server itself: the server's date and the login management
-- procedures (sp_addlogin, sp_adduser, sp_addgroup), done on PostgreSQL roles.
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql AS $$ SELECT localtimestamp $$;

CREATE FUNCTION sp_addlogin(loginame text, passwd text, defdb text) RETURNS void LANGUAGE plpgsql AS $$
BEGIN EXECUTE format('CREATE ROLE %I LOGIN PASSWORD %L', loginame, passwd); END $$;

-- A database user may work on the program's tables: it is given the program's own role.
CREATE FUNCTION sp_adduser(loginame text) RETURNS void LANGUAGE plpgsql AS $$
BEGIN EXECUTE format('GRANT %I TO %I', current_user, loginame); END $$;

CREATE FUNCTION sp_addgroup(grpname text) RETURNS void LANGUAGE plpgsql AS $$
BEGIN EXECUTE format('CREATE ROLE %I NOLOGIN', grpname); END $$;

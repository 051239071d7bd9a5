-- Users and groups (PRINOVO: BSNguoiDung, BSColNguoiDung, BSNhom, BSColNhom).
CREATE TABLE BS_DMUC_Nhom (
  ID serial PRIMARY KEY, GroupName text, Description text, CapDo int, GroupCode text);

CREATE TABLE BS_DMUC_NguoiDung (
  ID serial PRIMARY KEY, UserName text, Password text, Description text, Nhom int, CapDo int,
  OpenTime int, CheckCode text);

CREATE FUNCTION BS_DMUC_Nhom_Load(mvarID int) RETURNS SETOF BS_DMUC_Nhom LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_Nhom WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_Nhom_Load_ByGroupCode(mvarGroupCode text) RETURNS SETOF BS_DMUC_Nhom LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_Nhom WHERE GroupCode = mvarGroupCode $$;
CREATE FUNCTION BS_DMUC_Nhom_Load_All() RETURNS SETOF BS_DMUC_Nhom LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_Nhom ORDER BY ID $$;
CREATE FUNCTION BS_DMUC_Nhom_Insert(INOUT mvarID int, mvarGroupName text, mvarDescription text, mvarCapDo int,
  mvarGroupCode text) LANGUAGE sql AS
$$ INSERT INTO BS_DMUC_Nhom (GroupName, Description, CapDo, GroupCode)
   VALUES (mvarGroupName, mvarDescription, mvarCapDo, mvarGroupCode) RETURNING ID $$;
CREATE FUNCTION BS_DMUC_Nhom_Update(mvarID int, mvarGroupName text, mvarDescription text, mvarCapDo int,
  mvarGroupCode text) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DMUC_Nhom SET GroupName = mvarGroupName, Description = mvarDescription, CapDo = mvarCapDo,
   GroupCode = mvarGroupCode WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_Nhom_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DMUC_Nhom WHERE ID = mvarID $$;

CREATE FUNCTION BS_DMUC_NguoiDung_Load(mvarID int) RETURNS SETOF BS_DMUC_NguoiDung LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_NguoiDung WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Load_ByUserName(mvarUserName text) RETURNS SETOF BS_DMUC_NguoiDung LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_NguoiDung WHERE UserName = mvarUserName $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Load_All() RETURNS SETOF BS_DMUC_NguoiDung LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_NguoiDung ORDER BY ID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Load_ByNhom(mvarNhom int) RETURNS SETOF BS_DMUC_NguoiDung LANGUAGE sql AS
$$ SELECT * FROM BS_DMUC_NguoiDung WHERE Nhom = mvarNhom ORDER BY ID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Insert(INOUT mvarID int, mvarUserName text, mvarPassword text,
  mvarDescription text, mvarNhom int, mvarCapDo int, mvarOpenTime int, mvarCheckCode text) LANGUAGE sql AS
$$ INSERT INTO BS_DMUC_NguoiDung (UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode)
   VALUES (mvarUserName, mvarPassword, mvarDescription, mvarNhom, mvarCapDo, mvarOpenTime, mvarCheckCode)
   RETURNING ID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Update(mvarID int, mvarUserName text, mvarPassword text,
  mvarDescription text, mvarNhom int, mvarCapDo int, mvarOpenTime int, mvarCheckCode text) RETURNS void LANGUAGE sql AS
$$ UPDATE BS_DMUC_NguoiDung SET UserName = mvarUserName, Password = mvarPassword, Description = mvarDescription,
   Nhom = mvarNhom, CapDo = mvarCapDo, OpenTime = mvarOpenTime, CheckCode = mvarCheckCode WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Delete(mvarID int) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DMUC_NguoiDung WHERE ID = mvarID $$;
CREATE FUNCTION BS_DMUC_NguoiDung_Delete_ByParent(mvarUserName text) RETURNS void LANGUAGE sql AS
$$ DELETE FROM BS_DMUC_NguoiDung WHERE UserName = mvarUserName $$;

-- The first start: an administrators' group and one administrator, user "admin" with password
-- "admin" (stored DES-encrypted, as BSNguoiDung.Save stores it).
INSERT INTO BS_DMUC_Nhom (GroupName, Description, CapDo, GroupCode) VALUES ('Administrators', 'Quản trị', 1, 'ADMIN');
INSERT INTO BS_DMUC_NguoiDung (UserName, Password, Description, Nhom, CapDo, OpenTime, CheckCode)
VALUES ('admin', 'O5jhaVCHmf8=', 'Administrator', 1, 1, 0, '');

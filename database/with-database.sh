#!/usr/bin/env bash
# Runs a command with the program's database: starts PostgreSQL in a folder of its own, creates the
# role and the database named in a BHM05.INI, loads database/*.sql, starts the SQL Server stand-in
# (stubs/SqlServer) on the port of SERVER_NAME, runs the command, then stops both. With HOTEL_PG_DATA
# set, the database lives in that folder and is kept: made and loaded the first time, reused after.
# Usage: bash database/with-database.sh path/to/BHM05.INI command [args...]
set -u
here=$(cd "$(dirname "$0")" && pwd)
ini=$1; shift
setting() { grep -E "^$1=" "$ini" | head -1 | cut -d= -f2- | tr -d '\r'; }
db=$(setting DATABASE_NAME); user=$(setting DEF_USERNAME); pass=$(setting DEF_PASSWORD)
port=$(setting SERVER_NAME | cut -d, -f2)
pgport=${HOTEL_PG_PORT:-54329}
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)
data=${HOTEL_PG_DATA:-}
keep=${data:+1}
[ -n "$data" ] || data=$(mktemp -d /tmp/hotel-pg.XXXXXX)
mkdir -p "$data"
fresh=1; [ -d "$data/db" ] && fresh=
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
[ "$(id -u)" = 0 ] && chown postgres "$data"
cleanup() {
  [ -n "${standin:-}" ] && kill "$standin" 2>/dev/null
  as_pg "$pgbin/pg_ctl" -D "$data/db" -m fast stop >/dev/null 2>&1
  [ -n "$keep" ] || rm -rf "$data"
}
trap cleanup EXIT
[ -z "$fresh" ] || as_pg "$pgbin/initdb" -D "$data/db" -U postgres --auth-local=trust --auth-host=scram-sha-256 >/dev/null || exit 1
as_pg "$pgbin/pg_ctl" -D "$data/db" -l "$data/db/log" -w \
  -o "-p $pgport -k $data -c listen_addresses=127.0.0.1" start >/dev/null || exit 1
psql() { as_pg "$pgbin/psql" -p "$pgport" -v ON_ERROR_STOP=1 -q "$@"; }
[ -z "$fresh" ] || psql -h "$data" -U postgres -d postgres -v u="$user" -v p="$pass" -v d="$db" <<'SQL' || exit 1
CREATE ROLE :"u" LOGIN CREATEROLE PASSWORD :'p';
CREATE DATABASE :"d" OWNER :"u";
SQL
[ -z "$fresh" ] || for f in "$here"/*.sql; do PGPASSWORD=$pass psql -h 127.0.0.1 -U "$user" -d "$db" -f "$f" || exit 1; done
dotnet "$here/../stubs/SqlServer/bin/Debug/net10.0/SqlServerStandIn.dll" "$port" 127.0.0.1 "$pgport" > "$data/standin.log" 2>&1 &
standin=$!
for _ in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/"$port") 2>/dev/null && break; sleep 0.1; done
"$@"

#!/bin/bash
# Creates the databases of the PowerBuilder program (001_computer/src) on the SQL Server stand-in's
# PostgreSQL: one per schema file 001_computer/src/db/<name>.sql, database <prefix><name>, loaded only when
# the database does not exist yet (--fresh: dropped and loaded again; --drop: dropped). The stand-in must be running.
#   db.sh [--fresh|--drop] [prefix]
set -e
root="$(cd "$(dirname "$0")/../.." && pwd)"
mode=; case "$1" in --fresh|--drop) mode=$1; shift ;; esac
prefix="${1:-}"
pg() { /usr/lib/postgresql/15/bin/psql -h "${SQLSERVER_STUB_DATA:-/var/tmp/sqlserver-stub}/run" -p "${SQLSERVER_PG_PORT:-5432}" -U postgres -X -q -v ON_ERROR_STOP=1 "$@"; }
# SQL on database postgres, the database's name in it as :'db' (a string) or :"db" (a name)
admin() { pg -d postgres -tA -v db="$db" <<<"$1"; }
for f in "$root"/001_computer/src/db/*.sql; do
  db="$prefix$(basename "$f" .sql)"
  [ -n "$mode" ] && admin 'DROP DATABASE IF EXISTS :"db" WITH (FORCE)'
  [ "$mode" = --drop ] && continue
  [ -n "$(admin "SELECT 1 FROM pg_database WHERE datname = :'db'")" ] && continue
  admin "CREATE DATABASE :\"db\" TEMPLATE template0 ENCODING 'UTF8' LC_COLLATE 'C.UTF-8' LC_CTYPE 'C.UTF-8'"
  # as the stand-in's own databases: its T-SQL built-ins (it installs them once per database it opens)
  pg -d "$db" -1 -f "$root/stubs/sqlserver/tsql.sql" -f "$f" >/dev/null \
    || { admin 'DROP DATABASE :"db"'; echo "loading $f failed" >&2; exit 1; }
done

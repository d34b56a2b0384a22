#!/bin/bash
# Stops what start.sh started: the SQL Server stand-in (TDS + Browser) and its PostgreSQL server.
data="${SQLSERVER_STUB_DATA:-/var/tmp/sqlserver-stub}"
if [ -f "$data/sqlserver.pid" ]; then kill "$(cat "$data/sqlserver.pid")" 2>/dev/null; rm -f "$data/sqlserver.pid"; fi
if [ -f "$data/pgdata/PG_VERSION" ]; then
  if [ "$(id -u)" = 0 ]; then runuser -u postgres -- /usr/lib/postgresql/15/bin/pg_ctl -D "$data/pgdata" -m fast stop
  else /usr/lib/postgresql/15/bin/pg_ctl -D "$data/pgdata" -m fast stop; fi >/dev/null 2>&1
fi
exit 0

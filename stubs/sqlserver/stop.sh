#!/bin/bash
# Stops what start.sh started: the SQL Server stand-in (TDS + Browser) and its PostgreSQL server. It holds
# start.sh's lock meanwhile and returns once the stand-in has ended and its port no longer answers.
. "$(dirname "$0")/start.sh"   # $data, $port, the lock, as_pg and answers
set +e
if [ -f "$data/sqlserver.pid" ]; then
  pid=$(cat "$data/sqlserver.pid")
  kill "$pid" 2>/dev/null
  for _ in $(seq 1 100); do kill -0 "$pid" 2>/dev/null || answers || break; sleep 0.1; done
  rm -f "$data/sqlserver.pid"
fi
[ -f "$data/pgdata/PG_VERSION" ] && as_pg "$pgbin/pg_ctl" -D "$data/pgdata" -m fast stop >/dev/null 2>&1
exit 0

#!/bin/bash
# Stands in for starting SQL Server Express (instance SQLEXPRESS): brings up a private PostgreSQL 15
# server and the TDS stand-in in front of it (TCP $SQLSERVER_PORT, default 1433; SQL Server Browser
# on UDP 1434), then returns once it answers. Idempotent. Stop with stop.sh.
#   SQLSERVER_PORT       TDS port (default 1433)
#   SQLSERVER_STUB_DATA  state folder (default /var/tmp/sqlserver-stub): pgdata/, run/ (PostgreSQL
#                        socket), sqlserver.log, postgres.log
#   SQLSERVER_PG_PORT    PostgreSQL port number, Unix socket in $SQLSERVER_STUB_DATA/run only (default 5432)
set -e
here="$(cd "$(dirname "$0")" && pwd)"
data="${SQLSERVER_STUB_DATA:-/var/tmp/sqlserver-stub}"
port="${SQLSERVER_PORT:-1433}"
pgport="${SQLSERVER_PG_PORT:-5432}"
pgbin=/usr/lib/postgresql/15/bin
log="$data/sqlserver.log"
mkdir -p "$data/run"
exec 9>"$data/start.lock"
flock 9   # one start or stop at a time
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
answers() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
[ "$0" = "${BASH_SOURCE[0]}" ] || return 0   # sourced by stop.sh: the settings, the lock and the helpers only
touch "$data/postgres.log"
[ "$(id -u)" = 0 ] && chown postgres: "$data" "$data/run" "$data/postgres.log"

if [ ! -f "$data/pgdata/PG_VERSION" ]; then
  as_pg "$pgbin/initdb" -D "$data/pgdata" -E UTF8 --locale=C.UTF-8 -A trust -U postgres >>"$data/postgres.log" 2>&1
fi
if ! as_pg "$pgbin/pg_ctl" -D "$data/pgdata" status >/dev/null 2>&1; then
  as_pg "$pgbin/pg_ctl" -D "$data/pgdata" -l "$data/postgres.log" -w start \
    -o "-c listen_addresses='' -k $data/run -p $pgport" >/dev/null 9>&-
fi

dll="$here/bin/Release/net10.0/sqlserver.dll"
if [ ! -f "$dll" ] || [ -n "$(find "$here" -path "$here/bin" -prune -o -path "$here/obj" -prune -o \( -name '*.cs' -o -name '*.csproj' -o -name '*.sql' \) -newer "$dll" -print)" ]; then
  echo "$(date) building" >>"$log"
  (cd "$here" && dotnet build -c Release -nodeReuse:false -p:UseSharedCompilation=false >>"$log" 2>&1 9>&-) || { echo "build failed, see $log" >&2; exit 1; }
  touch "$dll"
  # a stand-in still running the old build gives way to the new one
  if [ -f "$data/sqlserver.pid" ] && kill "$(cat "$data/sqlserver.pid")" 2>/dev/null; then
    for _ in $(seq 1 50); do answers || break; sleep 0.1; done
  fi
  rm -f "$data/sqlserver.pid"
fi

if ! answers; then
  SQLSERVER_PORT="$port" SQLSERVER_PG_HOST="$data/run" SQLSERVER_PG_PORT="$pgport" \
    setsid nohup dotnet "$dll" >>"$log" 2>&1 </dev/null 9>&- &
  pid=$!
  for _ in $(seq 1 150); do answers && break; kill -0 $pid 2>/dev/null || break; sleep 0.2; done
  kill -0 $pid 2>/dev/null && answers || { echo "the SQL Server stand-in did not start, see $log" >&2; exit 1; }
  echo $pid >"$data/sqlserver.pid"   # only now: stop.sh kills what it names
fi

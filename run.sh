#!/usr/bin/env bash
# The Cleaning Requisition page on this machine: PostgreSQL, fastcgi-mono-server4 and nginx, all on 127.0.0.1.
#   ./run.sh start   builds, starts them and prints the page's address
#   ./run.sh test    builds, starts them, runs the tests and stops them
#   ./run.sh stop    stops them
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD run=${HK_RUN:-/tmp/hk-cleaning} port=${HK_PORT:-8080} pgport=55432
pgbin=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
url=http://127.0.0.1:$port/HK/CleaningRequisition.aspx

build() {
  npm install --no-audit --no-fund --loglevel=error
  cp node_modules/jquery/dist/jquery.min.js src/Script/
  dotnet build src/App.vbproj -nologo -v q
}

start() {
  mkdir -p "$run" && chown postgres "$run"
  local new=
  [ -d "$run/pgdata" ] || { runuser -u postgres -- "$pgbin/initdb" -D "$run/pgdata" -A trust -U postgres >/dev/null; new=1; }
  runuser -u postgres -- "$pgbin/pg_ctl" -D "$run/pgdata" -l "$run/pg.log" -w \
    -o "-p $pgport -k $run -c listen_addresses=127.0.0.1" start >/dev/null
  local psql="psql -q -h 127.0.0.1 -p $pgport -U postgres"
  [ -z "$new" ] || $psql -c "CREATE DATABASE hms"
  $psql -d hms -f src/App_Data/schema.sql 2>&1 | grep -v "already exists, skipping" || true
  [ -z "$new" ] || $psql -d hms -f stubs/sample-requests.sql
  setsid fastcgi-mono-server4 /applications=/:"$top/src/" /socket=tcp:127.0.0.1:9123 >"$run/mono.log" 2>&1 &
  echo $! >"$run/mono.pid"
  sed -e "s|@RUN@|$run|g" -e "s|@PORT@|$port|g" -e "s|@SRC@|$top/src|g" nginx.conf >"$run/nginx.conf"
  nginx -c "$run/nginx.conf"
  for _ in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 1; done
  echo "Cleaning Requisition: $url"
}

stop() {
  [ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -s stop 2>/dev/null || true
  [ -f "$run/mono.pid" ] && kill -- -"$(cat "$run/mono.pid")" 2>/dev/null && rm -f "$run/mono.pid" || true
  [ -f "$run/pgdata/postmaster.pid" ] && runuser -u postgres -- "$pgbin/pg_ctl" -D "$run/pgdata" -m fast stop >/dev/null || true
}

case "${1:-}" in
  start) stop; build; start ;;
  stop) stop ;;
  test) stop; build; trap stop EXIT; start; HK_URL=$url dotnet test tests/Tests.vbproj ;;
  *) echo "usage: $0 start|test|stop" >&2; exit 2 ;;
esac

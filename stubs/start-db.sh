#!/usr/bin/env bash
# Stand-in for the Oracle server: PostgreSQL 15 with orafce (NVL, DUAL, Oracle-style TO_CHAR),
# listening on 127.0.0.1 only. Makes the database tanto (user tanto), puts schema oracle on its
# search_path and loads src/sql/tanto.sql. Usage: bash stubs/start-db.sh [port, default 55432]
set -eu
port=${1:-55432}
data=${TANTO_PGDATA:-/tmp/tanto-pgdata}
bin=/usr/lib/postgresql/15/bin
here=$(cd "$(dirname "$0")/.." && pwd)
run() { if [ "$(id -u)" = 0 ]; then su postgres -s /bin/sh -c "$*"; else sh -c "$*"; fi; }
if ! run "$bin/pg_ctl -D $data status" >/dev/null 2>&1; then
  if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data"; [ "$(id -u)" = 0 ] && chown postgres "$data"
    run "$bin/initdb -D $data -A trust -E UTF8 --no-locale" >/dev/null
  fi
  run "$bin/pg_ctl -D $data -l $data/log -w -o '-p $port -k /tmp -c listen_addresses=127.0.0.1' start" >/dev/null
fi
psql="psql -h 127.0.0.1 -p $port -v ON_ERROR_STOP=1 -q"
if ! $psql -U postgres -tAc "SELECT 1 FROM pg_database WHERE datname='tanto'" | grep -q 1; then
  $psql -U postgres -tAc "SELECT 1 FROM pg_roles WHERE rolname='tanto'" | grep -q 1 ||
    $psql -U postgres -c "CREATE ROLE tanto LOGIN PASSWORD 'tanto'"
  $psql -U postgres -c "CREATE DATABASE tanto OWNER tanto"
  $psql -U postgres -d tanto -c "CREATE EXTENSION orafce" -c "ALTER DATABASE tanto SET search_path = public, oracle"
  $psql -U tanto -d tanto -f "$here/src/sql/tanto.sql"
fi
echo "database stand-in up on 127.0.0.1:$port"

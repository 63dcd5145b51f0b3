#!/bin/bash
# Stand-in for the Oracle server: a throwaway PostgreSQL cluster on 127.0.0.1:5763 (data in $SY0763_PGDATA,
# default /tmp/sy0763-pg), started if it is not running; the database sy0763 is made anew with the Oracle
# built-ins of stubs/oracle.sql and the program's schema src/SQL/schema.sql.
set -e
here=$(cd "$(dirname "$0")" && pwd)
data=${SY0763_PGDATA:-/tmp/sy0763-pg}
bin=/usr/lib/postgresql/15/bin
pg() { runuser -u postgres -- "$@"; }
if ! pg $bin/pg_ctl -D "$data" status >/dev/null 2>&1; then
  rm -rf "$data"; mkdir -p "$data"; chown postgres "$data"
  pg $bin/initdb -D "$data" -A trust -E UTF8 --locale=C.UTF-8 >/dev/null
  pg $bin/pg_ctl -D "$data" -o "-c listen_addresses=127.0.0.1 -p 5763 -k /tmp" -l "$data/log" -w start >/dev/null
fi
export PGHOST=127.0.0.1 PGPORT=5763 PGUSER=postgres
dropdb --if-exists sy0763
createdb -T template0 -E UTF8 sy0763
psql -q -v ON_ERROR_STOP=1 -d sy0763 -f "$here/oracle.sql" -f "$here/../src/SQL/schema.sql"

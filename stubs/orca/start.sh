#!/usr/bin/env bash
# Stand-in for the ORCA server's database: a PostgreSQL server from this machine's own
# packages on 127.0.0.1, with the database orca, its user and the schema. Safe to run twice.
# ORCA_PORT (default 15432) and ORCA_PGDATA (default /tmp/orca-stub-pg) change where it runs.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${ORCA_PORT:-15432}
data=${ORCA_PGDATA:-/tmp/orca-stub-pg}
bin=$(ls -d /usr/lib/postgresql/*/bin 2>/dev/null | sort -V | tail -n 1)
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }

if [ ! -s "$data/PG_VERSION" ]; then
    mkdir -p "$data"
    [ "$(id -u)" = 0 ] && chown postgres "$data"
    as_pg "$bin/initdb" -D "$data" -U postgres --auth-local=trust --auth-host=scram-sha-256 -E UTF8 --locale=C >/dev/null
fi
# a server killed without a shutdown leaves its pid file, and that pid may be a zombie or
# another process by now; its children may still hold the memory for a moment, so try again
alive() { [ -n "$1" ] && [ "$(cat "/proc/$1/comm" 2>/dev/null)" = postgres ] && ! grep -qs '^State:.*Z' "/proc/$1/status"; }
for try in 1 2 3 4 5; do
    as_pg "$bin/pg_isready" -q -h "$data" -p "$port" && break
    alive "$(head -n 1 "$data/postmaster.pid" 2>/dev/null)" || rm -f "$data/postmaster.pid"
    as_pg "$bin/pg_ctl" -D "$data" -l "$data/server.log" -w \
        -o "-c listen_addresses=127.0.0.1 -c port=$port -c unix_socket_directories=$data" start >/dev/null 2>&1 || sleep 1
done

sql() { as_pg "$bin/psql" -h "$data" -p "$port" -U postgres -v ON_ERROR_STOP=1 -qAt "$@"; }
[ "$(sql -d postgres -c "SELECT 1 FROM pg_roles WHERE rolname='orca'")" = 1 ] || \
    sql -d postgres -c "CREATE ROLE orca LOGIN PASSWORD 'orca'"
[ "$(sql -d postgres -c "SELECT 1 FROM pg_database WHERE datname='orca'")" = 1 ] || \
    sql -d postgres -c "CREATE DATABASE orca OWNER orca ENCODING 'UTF8'"
sql -d orca -c "SET ROLE orca" -c "SET client_min_messages=warning" -f - < "$here/schema.sql"
echo "ORCA stand-in: 127.0.0.1:$port database orca, user orca, password orca"

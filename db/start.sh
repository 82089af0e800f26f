#!/usr/bin/env bash
# Starts PostgreSQL on localhost with a data folder of its own, makes a role for the user who runs
# the program and loads the database "Northwind" afresh from src/Nwind/Northwind.sql.
# Run it as root (or with sudo): the server runs as the postgres user.
set -euo pipefail
here=$(cd "$(dirname "$0")/.." && pwd)
pgbin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
data=${NWIND_PGDATA:-/var/tmp/vblinqdemo-pgdata}
user=${SUDO_USER:-$(id -un)}
as_postgres() { runuser -u postgres -- env "$@"; }

if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data"
    chown postgres: "$data"
    chmod 700 "$data"
    as_postgres "$pgbin/initdb" -D "$data" -U postgres --auth-local=peer --auth-host=trust >/dev/null
fi
if ! as_postgres "$pgbin/pg_ctl" -D "$data" status >/dev/null 2>&1; then
    as_postgres "$pgbin/pg_ctl" -D "$data" -l "$data/server.log" -w \
        -o "-c listen_addresses=localhost -c unix_socket_directories=$data" start >/dev/null
fi

psql_pg() { PGOPTIONS="-c client_min_messages=warning" as_postgres psql -h "$data" -U postgres -v ON_ERROR_STOP=1 -q "$@"; }
psql_pg -d postgres -v name="$user" <<'SQL'
SELECT format('CREATE ROLE %I LOGIN', :'name') WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = :'name')
\gexec
DROP DATABASE IF EXISTS "Northwind" WITH (FORCE);
SELECT format('CREATE DATABASE "Northwind" OWNER %I', :'name')
\gexec
SQL
psql -h localhost -U "$user" -d Northwind -v ON_ERROR_STOP=1 -q -f "$here/src/Nwind/Northwind.sql" >/dev/null
echo "Northwind is loaded on localhost for $user."

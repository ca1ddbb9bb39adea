#!/usr/bin/env bash
# Run as root: installs Debian's PostgreSQL when it is missing, starts it, creates the role and
# database "customers" when they are missing and loads db/customers.sql. Safe to run again.
set -euo pipefail
cd "$(dirname "$0")"

if ! ls /usr/lib/postgresql/*/bin/postgres > /dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y postgresql
fi

version=$(ls /usr/lib/postgresql | sort -V | tail -n 1)
pg_lsclusters -h | grep -q "^$version main " || pg_createcluster "$version" main
pg_ctlcluster "$version" main status > /dev/null || pg_ctlcluster "$version" main start

as_postgres() { runuser -u postgres -- "$@"; }
as_postgres psql -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'customers'" | grep -q 1 ||
    as_postgres psql -c "CREATE ROLE customers LOGIN PASSWORD 'customers'"
as_postgres psql -tAc "SELECT 1 FROM pg_database WHERE datname = 'customers'" | grep -q 1 ||
    as_postgres createdb -O customers customers

PGPASSWORD=customers PGOPTIONS=--client-min-messages=warning psql -h localhost -U customers -d customers -v ON_ERROR_STOP=1 -q -f customers.sql

#!/usr/bin/env bash
# Creates the database $1 (default parkman) on this machine's PostgreSQL 15: the login role parkman,
# the SQL Server dialect of the database stand-in (stubs/db/sqlserver.sql), the schema (db/schema.sql)
# and, with "demo" as $2, the demo data (db/demo.sql). An existing database of that name is dropped.
set -euo pipefail
cd "$(dirname "$0")/.."
db=${1:-parkman}
pg_ctlcluster 15 main start 2>/dev/null || true
su_psql() { runuser -u postgres -- psql -X -q -v ON_ERROR_STOP=1 "$@"; }
su_psql -c "DO \$\$BEGIN IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname='parkman') THEN CREATE ROLE parkman LOGIN PASSWORD 'parkman'; END IF; END\$\$;"
su_psql -c "DROP DATABASE IF EXISTS $db WITH (FORCE)"
su_psql -c "CREATE DATABASE $db OWNER parkman"
su_psql -d "$db" -c "CREATE EXTENSION IF NOT EXISTS citext"
files=(-f stubs/db/sqlserver.sql -f db/schema.sql)
if [ "${2:-}" = demo ]; then files+=(-f db/demo.sql); fi
PGPASSWORD=parkman psql -X -q -v ON_ERROR_STOP=1 -h localhost -U parkman -d "$db" "${files[@]}"

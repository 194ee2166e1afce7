#!/bin/bash
# Loads the Oracle stand-in: creates the PostgreSQL role and database qcv3 on this machine if they
# are missing (the connection string in src/AppConfig.XML names them), then the schema and the seed.
set -euo pipefail
cd "$(dirname "$0")"
as_postgres() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -qtA -v name=qcv3 "$@"; }
if [ -z "$(echo "SELECT 1 FROM pg_roles WHERE rolname = :'name'" | as_postgres)" ]; then
    echo "CREATE ROLE qcv3 LOGIN PASSWORD :'name'" | as_postgres
fi
if [ -z "$(echo "SELECT 1 FROM pg_database WHERE datname = :'name'" | as_postgres)" ]; then
    as_postgres -c "CREATE DATABASE qcv3 OWNER qcv3"
fi
PGOPTIONS="-c client_min_messages=warning" PGPASSWORD=qcv3 psql -v ON_ERROR_STOP=1 -q -h localhost -U qcv3 -d qcv3 -f schema.sql -f seed.sql

#!/bin/bash
# Stand-in for the program's SQL Server: starts this machine's PostgreSQL, creates the login and
# database of src/App.config (wms) with the schema, isnull and a few rows, and an empty database
# with the same schema for the tests (wms_test). Each run starts both databases anew.
set -e
export PGOPTIONS="-c client_min_messages=warning"
cd "$(dirname "$0")/.."
read -r ver cluster _ <<< "$(pg_lsclusters -h | head -n 1)"
pg_ctlcluster "$ver" "$cluster" start 2>/dev/null || true
as_postgres() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; }
as_postgres -c "drop database if exists wms" -c "drop database if exists wms_test"
as_postgres -c "drop role if exists wms" -c "create role wms login password 'wms'"
for db in wms wms_test; do
    as_postgres -c "create database $db owner wms"
    PGPASSWORD=wms psql -q -v ON_ERROR_STOP=1 -h localhost -U wms -d "$db" -f src/schema.sql -f stubs/isnull.sql
done
PGPASSWORD=wms psql -q -v ON_ERROR_STOP=1 -h localhost -U wms -d wms -f stubs/sample.sql

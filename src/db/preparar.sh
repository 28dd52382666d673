#!/bin/bash
# Starts PostgreSQL on this machine (as root) and makes the role and database that the tests and
# the example use: tapunto / tapunto.
set -e
pg_ctlcluster "$(ls /etc/postgresql | sort -n | tail -1)" main start 2>/dev/null || true
psql_pg() { su postgres -c "psql -tAqc \"$1\""; }
[ "$(psql_pg "SELECT 1 FROM pg_roles WHERE rolname = 'tapunto'")" = 1 ] || psql_pg "CREATE ROLE tapunto LOGIN PASSWORD 'tapunto'"
[ "$(psql_pg "SELECT 1 FROM pg_database WHERE datname = 'tapunto'")" = 1 ] || psql_pg "CREATE DATABASE tapunto OWNER tapunto"

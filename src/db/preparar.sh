#!/bin/bash
# Installs what a new machine lacks (Mono, Xvfb, PostgreSQL), starts PostgreSQL on this machine (as
# root) and makes the role and database that the tests and the example use: tapunto / tapunto.
set -e
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || ! command -v pg_ctlcluster >/dev/null; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel xvfb xauth postgresql
fi
version="$(ls /etc/postgresql | sort -n | tail -1)"
if ! pg_ctlcluster "$version" main status >/dev/null 2>&1; then
    # A server that was killed leaves its socket's lock behind, and a new one refuses to start while that PID is in use.
    rm -f /var/run/postgresql/.s.PGSQL.*.lock
    pg_ctlcluster "$version" main start
fi
psql_pg() { su postgres -c "psql -tAqc \"$1\""; }
[ "$(psql_pg "SELECT 1 FROM pg_roles WHERE rolname = 'tapunto'")" = 1 ] || psql_pg "CREATE ROLE tapunto LOGIN PASSWORD 'tapunto'"
[ "$(psql_pg "SELECT 1 FROM pg_database WHERE datname = 'tapunto'")" = 1 ] || psql_pg "CREATE DATABASE tapunto OWNER tapunto"

#!/bin/bash
# Installs what a new machine lacks, starts PostgreSQL, builds everything and runs the tests under Xvfb.
set -e
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || ! command -v pg_ctlcluster >/dev/null; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel xvfb xauth postgresql
fi
bash src/db/preparar.sh
dotnet build TAPuntoICliente.slnx
xvfb-run -a dotnet test tests/TAPuntoICliente.Tests.vbproj --no-build

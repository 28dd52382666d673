#!/bin/bash
# Installs what a new machine lacks, starts PostgreSQL, builds everything and runs the tests under Xvfb.
set -e
cd "$(dirname "$0")/.."
bash src/db/preparar.sh
dotnet build TAPuntoICliente.slnx
xvfb-run -a dotnet test tests/TAPuntoICliente.Tests.vbproj --no-build

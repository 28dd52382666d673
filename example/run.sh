#!/bin/bash
# Starts the example: the sample database, the gateway stand-in on 127.0.0.1:7005 and the example
# program for store EMP1, branch 1, register 1 (it opens the terminal window, so it needs a display).
set -e
cd "$(dirname "$0")/.."
bash src/db/preparar.sh
PGPASSWORD=tapunto psql -h localhost -U tapunto -q -c 'DROP SCHEMA public CASCADE; CREATE SCHEMA public' -f src/db/schema.sql -f example/ejemplo.sql
dotnet build TAPuntoICliente.slnx
mono stubs/Gateway/bin/Debug/net48/Gateway.exe 7005 &
trap "kill $!" EXIT
sleep 1
mono example/bin/Debug/net48/Ejemplo.exe "Host=localhost;Database=tapunto;Username=tapunto;Password=tapunto" 127.0.0.1:7005 EMP1 1 1

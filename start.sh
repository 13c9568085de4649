#!/bin/bash
# Builds the program and the SQL Server stand-in, starts the stand-in on 127.0.0.1, prints what to
# enter in the login dialog, and starts the program under Mono; the stand-in stops with it.
set -e
cd "$(dirname "$0")"
port=${STANDIN_PORT:-14330}
password=${STANDIN_SA_PASSWORD:-StandIn#2026}
dotnet build stubs/SqlServerStandIn -c Release -nologo -v q
dotnet build src -c Release -nologo -v q
dotnet stubs/SqlServerStandIn/bin/Release/net10.0/SqlServerStandIn.dll "$port" stubs/SqlServerStandIn/data "$password" &
standin=$!
trap 'kill $standin' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do kill -0 $standin; sleep 0.2; done
echo "Login: Server 127.0.0.1,$port - Benutzer sa - Kennwort $password (no Windows authentication)"
mono src/bin/Release/net48/auditDB_MsSql.exe

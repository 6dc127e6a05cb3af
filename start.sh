#!/usr/bin/env bash
# Builds and starts the program; the SQL Server stand-in is started beside it (unless port 1433 is taken)
# and stopped when the program ends. Arguments go to the program: user/password@database:server
set -eu
cd "$(dirname "$0")"
dotnet build src
dotnet build stubs
if ! (exec 3<>/dev/tcp/localhost/1433) 2>/dev/null; then
    dotnet stubs/bin/Debug/net10.0/MsSqlStandIn.dll --data "$HOME/.zenvavex-data" &
    standin=$!
    trap 'kill $standin' EXIT
fi
mono src/bin/Debug/net48/zenvavex.exe "$@"

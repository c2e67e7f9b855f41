#!/usr/bin/env bash
# Starts ZalsaLix on the example data: builds everything, starts the SQL Server stand-in
# (stubs/SqlServer) on a fresh data folder with example.sql at the port that src/App.config names,
# runs the program with any company names given, and stops the stand-in when the window closes.
set -e
cd "$(dirname "$0")"
dotnet build ZalsaLix.sln -nologo -v q
port=$(sed -n 's/.*127\.0\.0\.1,\([0-9]*\).*/\1/p' src/App.config)
data=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$port" "$data" stubs/SqlServer/example.sql &
server=$!
trap 'kill $server' EXIT
until (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; do sleep 0.2; done
mono src/bin/Debug/net48/ZalsaLix.exe "$@"

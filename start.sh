#!/usr/bin/env bash
# Starts RedNote under Mono with the SQL Server stand-in (stubs/SqlServer) on data/RedNote.db,
# a file that git ignores and that keeps the data between starts; the server stops with it.
set -u
cd "$(dirname "$0")"
dotnet build RedNote.slnx -v q -nologo || exit 1
mkdir -p data
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll data/RedNote.db &
server=$!
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
MONO_IOMAP=all mono src/bin/Debug/net48/RedNote.exe
kill $server

#!/usr/bin/env bash
# Builds everything, starts the SQL Server stand-in on a fresh database file (and Xvfb when no
# display is set), runs the tests under Mono and stops what it started.
set -u
cd "$(dirname "$0")/.."
dotnet build RedNote.slnx -v q -nologo || exit 1
db=$(mktemp -u /tmp/rednote-test-XXXXXX.db)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$db" &
server=$!
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  export DISPLAY=:99
fi
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
MONO_IOMAP=all mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
  tests/bin/Debug/net48/RedNote.Tests.dll -parallel none "$@"
rc=$?
kill $server ${xvfb:-} 2>/dev/null
rm -f "$db"
exit $rc

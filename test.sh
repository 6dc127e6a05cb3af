#!/usr/bin/env bash
# Builds the program, the SQL Server stand-in and the tests, then runs the tests under Xvfb against the
# stand-in on a fresh data folder; the stand-in is stopped afterwards.
set -eu
cd "$(dirname "$0")"
dotnet build stubs
dotnet build tests
data=$(mktemp -d)
dotnet stubs/bin/Debug/net10.0/MsSqlStandIn.dll --data "$data" &
standin=$!
trap 'kill $standin; rm -rf "$data"' EXIT
for i in $(seq 60); do (exec 3<>/dev/tcp/localhost/1433) 2>/dev/null && break; sleep 0.5; done
set +e
timeout 900 xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe tests/bin/Debug/net48/zenvavex.Tests.dll | tee "$data/xunit.log"
status=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$data/xunit.log" |
    while read -r total errors failed skipped; do echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"; done
exit "$status"

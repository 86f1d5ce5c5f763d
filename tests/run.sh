#!/bin/bash
# Builds everything, brings up the stand-ins, runs the tests under Mono and prints "N passed, N failed".
cd "$(dirname "$0")/.." || exit 1
dotnet build Tickets.sln || exit 1
. stubs/hosts.sh
export MONO_ENV_OPTIONS=--debug
rm -rf tests/results
dotnet test tests/Tickets.Tests/Tickets.Tests.vbproj --no-build --logger "trx;LogFileName=results.trx" --results-directory tests/results
rc=$?
trx=tests/results/results.trx
passed=$(grep -o 'outcome="Passed"' $trx 2>/dev/null | wc -l)
failed=$(grep -o 'outcome="Failed"' $trx 2>/dev/null | wc -l)
echo "$passed passed, $failed failed"
[ $rc -eq 0 ] && [ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]

#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests on the real main window under Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Resynchro.Tests.vbproj || exit 1
cd tests/bin/Debug
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1600x1000x24" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" Resynchro.Tests.dll -noshadow | tee /tmp/resynchro-tests.log
code=${PIPESTATUS[0]}
total=$(grep -o 'Total: [0-9]*' /tmp/resynchro-tests.log | tail -1 | grep -o '[0-9]*')
failed=$(grep -o 'Failed: [0-9]*' /tmp/resynchro-tests.log | tail -1 | grep -o '[0-9]*')
errors=$(grep -o 'Errors: [0-9]*' /tmp/resynchro-tests.log | tail -1 | grep -o '[0-9]*')
echo "${total:-0}" "${failed:-0}" "${errors:-0}" | awk '{print "tests: " $1-$2 " passed, " $2+$3 " failed"}'
[ -n "$total" ] || code=1
exit $code

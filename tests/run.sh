#!/bin/bash
# Builds the main program, the updater and the tests, then runs the tests under mono (Xvfb for the forms).
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q -c Debug
export MONO_IOMAP=all
out=$(mktemp)
status=0
xvfb-run -a mono ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe tests/bin/Debug/net48/Tests.dll --noresult --labels=Before --timeout=60000 "$@" | tee "$out" || status=$?
sed -n 's/^ *Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/tests: \1 passed, \2 failed/p' "$out"
rm -f "$out"
exit $status

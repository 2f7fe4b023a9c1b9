#!/bin/bash
# Builds the main program, the updater and the tests, then runs the tests under mono (Xvfb for the forms).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q -c Debug
export MONO_IOMAP=all
xvfb-run -a mono ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe tests/bin/Debug/net48/Tests.dll --noresult "$@"

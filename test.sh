#!/bin/sh
# Builds both programs and the tests, then runs the tests under mono with stubs/ on PATH.
# The forms need an X display: on a machine without one, run it as xvfb-run -a ./test.sh
set -e
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj -c Release -nologo -v q
export PATH="$PWD/stubs:$PATH" MONO_IOMAP=all
status=0
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
  tests/bin/Release/net48/Tests.dll --inprocess --result=tests/bin/TestResult.xml || status=$?
sed -n 's/.*<test-run [^>]*passed="\([0-9]*\)" failed="\([0-9]*\)".*/\1 passed, \2 failed/p' tests/bin/TestResult.xml
exit $status

#!/bin/bash
# Builds the program, the SQL Server stand-in and the tests, then runs every test under Mono
# (on a virtual display when none is set) and ends with the line "N passed, N failed".
set -e
cd "$(dirname "$0")"
dotnet build tests/RelayOrderCheckerV6.Tests/RelayOrderCheckerV6.Tests.vbproj -nologo -v q
if [ -z "$DISPLAY" ]; then
    Xvfb :91 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    XVFB=$!
    trap 'kill $XVFB' EXIT
    export DISPLAY=:91
    sleep 2
fi
RUNNER=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
set +e
LANG=ja_JP.UTF-8 mono "$RUNNER" tests/RelayOrderCheckerV6.Tests/bin/Debug/net48/RelayOrderCheckerV6.Tests.dll -noshadow -xml TestResults.xml
STATUS=$?
set -e
TOTAL=$(grep -o 'total="[0-9]*"' TestResults.xml | head -1 | grep -o '[0-9]*')
FAILED=$(grep -o 'failed="[0-9]*"' TestResults.xml | head -1 | grep -o '[0-9]*')
ERRORS=$(grep -o 'errors="[0-9]*"' TestResults.xml | head -1 | grep -o '[0-9]*')
echo "$((TOTAL - FAILED)) passed, $((FAILED + ERRORS)) failed"
exit $STATUS

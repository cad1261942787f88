#!/bin/bash
# Builds what is missing, starts the SQL Server stand-in with the sample meets (Sw.db, made on first
# start; UDP port 1434 needs root or CAP_NET_BIND_SERVICE), then the program on the user's display.
set -e
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/RelayOrderCheckerV6.exe ] || dotnet build src/RelayOrderCheckerV6.vbproj -nologo -v q
[ -f stubs/SqlServerStub/bin/Debug/net48/SqlServerStub.exe ] || dotnet build stubs/SqlServerStub/SqlServerStub.vbproj -nologo -v q
mono stubs/SqlServerStub/bin/Debug/net48/SqlServerStub.exe Sw.db 14330 stubs/SqlServerStub/SampleMeet.sql &
STUB=$!
trap 'kill $STUB' EXIT
sleep 2
LANG=ja_JP.UTF-8 mono src/bin/Debug/net48/RelayOrderCheckerV6.exe

#!/bin/bash
# README's test command: builds the program, the stand-ins and the tests, lays the stand-ins into the
# tests' install folder (the folder of cp10s.exe there), then runs the tests.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/cp10s.Tests.vbproj
# a licence server stand-in of the tests' own, apart from one that a started control panel uses
export LICSERVER_PORT=18285
source stubs/env.sh "$PWD/tests/bin/Debug/net48"
trap '[ -n "$LICSERVER_PID" ] && kill $LICSERVER_PID' EXIT
dotnet test --no-build tests/cp10s.Tests.vbproj

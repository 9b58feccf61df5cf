#!/bin/bash
# README's test command: builds the program, the stand-ins and the tests, then runs the tests.
set -e
cd "$(dirname "$0")/.."
dotnet build src/cp10s.vbproj
dotnet test tests/cp10s.Tests.vbproj

#!/bin/bash
# Start command: builds the control panel when needed, lays the stand-ins into its install folder and
# runs it under Mono with the given switches (none, -start, -stop, -restart, -install, -uninstall, -debug).
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
source "$ROOT/stubs/env.sh" "$ROOT/src/bin/Debug"
if newer "$ROOT/src/bin/Debug/cp10s.exe" "$ROOT/src"; then
    dotnet build -nologo -v q "$ROOT/src/cp10s.vbproj" >/dev/null
fi
cd "$ROOT/src/bin/Debug"
exec mono cp10s.exe "$@"

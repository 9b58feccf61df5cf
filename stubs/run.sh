#!/bin/bash
# Start command: builds the control panel when needed, lays the stand-ins into its install folder and
# runs it under Mono with the given switches (none, -start, -stop, -restart, -install, -uninstall, -debug).
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
if [ ! -e "$ROOT/src/bin/Debug/cp10s.exe" ] || [ -n "$(find "$ROOT/src" -newer "$ROOT/src/bin/Debug/cp10s.exe" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; then
    dotnet build -nologo -v q "$ROOT/src/cp10s.vbproj" >/dev/null
fi
source "$ROOT/stubs/env.sh" "$ROOT/src/bin/Debug"
cd "$ROOT/src/bin/Debug"
exec mono cp10s.exe "$@"

# Sourced by the start command (stubs/run.sh) and the test command (tests/run.sh), with the install
# folder (the folder of cp10s.exe) as its argument: builds the stand-ins when needed, lays them in
# (rt\pxpreg.exe, rt\cp10srun.exe; cmd.exe, net.exe and licserver.exe in stubs/bin), starts the licence
# server stand-in when it isn't listening, and sets ComSpec, the kernel32 preload, MONO_IOMAP and
# http_proxy for the programs started from here.
STUBS="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
INSTALL="$1"
newer() { [ ! -e "$1" ] || [ -n "$(find "${@:2}" -newer "$1" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ]; }

mkdir -p "$STUBS/bin" "$INSTALL/rt"
if newer "$STUBS/bin/standins.exe" "$STUBS/standins"; then
    dotnet build -nologo -v q "$STUBS/standins/standins.vbproj" -o "$STUBS/standins/bin/out" >/dev/null
    cp "$STUBS/standins/bin/out/standins.exe" "$STUBS/bin/standins.exe"
    (cd "$STUBS/standins/bin/out" && mkbundle --simple standins.exe -o "$STUBS/bin/cp10srun.exe" --deps \
        --machine-config /etc/mono/4.5/machine.config --config /etc/mono/config >/dev/null)
fi
if newer "$STUBS/bin/libkernel32.so" "$STUBS/kernel32"; then
    gcc -shared -fPIC -O2 -o "$STUBS/bin/libkernel32.so" "$STUBS/kernel32/GetShortPathNameW.c"
fi
# a running program keeps its old file: the new one takes its place
lay() { cmp -s "$1" "$2" || { rm -f "$2"; cp "$1" "$2"; }; }
for name in cmd net licserver; do lay "$STUBS/bin/standins.exe" "$STUBS/bin/$name.exe"; done
lay "$STUBS/bin/standins.exe" "$INSTALL/rt/pxpreg.exe"
lay "$STUBS/bin/cp10srun.exe" "$INSTALL/rt/cp10srun.exe"

export ComSpec="$STUBS/bin/cmd.exe"
export LD_PRELOAD="$STUBS/bin/libkernel32.so"
export MONO_IOMAP=all
export LICSERVER_PORT="${LICSERVER_PORT:-18284}"
export LICSERVER_LOG="$STUBS/bin/licserver.log"
export http_proxy="http://127.0.0.1:$LICSERVER_PORT"
if ! (exec 3<>"/dev/tcp/127.0.0.1/$LICSERVER_PORT") 2>/dev/null; then
    mono "$STUBS/bin/licserver.exe" "$LICSERVER_PORT" "$LICSERVER_LOG" </dev/null >/dev/null 2>&1 &
    LICSERVER_PID=$!
fi

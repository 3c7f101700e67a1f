#!/usr/bin/env bash
# tag.sh - stands in for plugging a G5 tag into a USB serial port: builds and runs the tag
# stand-in (TagStandIn.exe) behind a socat pseudo-terminal pair whose host end is linked as
# the port (default /dev/ttyUSB0).
#   stubs/tag.sh build                        build TagStandIn.exe, build/ptyshim.so and
#                                             build/libuxtheme.so (see uxtheme.c)
#   stubs/tag.sh start <state-file> [port]    start socat + stand-in in the background
#   stubs/tag.sh stop [port]                  stop both (state is already saved)
#   stubs/tag.sh shim                         print the path of ptyshim.so
# The host (under mono) needs LD_PRELOAD=$(stubs/tag.sh shim) to open the pty as a SerialPort.
# Logs and pids: stubs/build/run/<port name>/{socat,tag}.{log,pid}
set -euo pipefail
here=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
build=$here/build
exe=$here/TagStandIn/bin/Release/net48/TagStandIn.exe
port=${3:-/dev/ttyUSB0}
[ "${1:-}" = stop ] && port=${2:-/dev/ttyUSB0}
run=$build/run/$(basename "$port")

case "${1:-}" in
build)
    mkdir -p "$build"
    dotnet build -c Release -nologo -v q "$here/TagStandIn/TagStandIn.vbproj"
    gcc -shared -fPIC -O2 -o "$build/ptyshim.so" "$here/ptyshim.c" -ldl
    gcc -shared -fPIC -O2 -o "$build/libuxtheme.so" "$here/uxtheme.c"
    echo "built $exe, $build/ptyshim.so and $build/libuxtheme.so" ;;
start)
    [ $# -ge 2 ] || { echo "usage: $0 start <state-file> [port]" >&2; exit 2; }
    state=$(realpath -m "$2")
    [ -f "$exe" ] && [ -f "$build/ptyshim.so" ] || "$0" build
    [ -f "$run/tag.pid" ] && kill -0 "$(cat "$run/tag.pid")" 2>/dev/null && { echo "already running for $port" >&2; exit 1; }
    mkdir -p "$run"
    link=$run/tag-end
    socat -d -d pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$link" >"$run/socat.log" 2>&1 &
    echo $! >"$run/socat.pid"
    for _ in $(seq 100); do [ -e "$port" ] && [ -e "$link" ] && break; sleep 0.1; done
    [ -e "$port" ] && [ -e "$link" ] || { echo "socat did not create $port / $link" >&2; "$0" stop "$port"; exit 1; }
    mono "$exe" "$link" "$state" >"$run/tag.log" 2>&1 &
    echo $! >"$run/tag.pid"
    for _ in $(seq 150); do grep -q ready "$run/tag.log" && break; kill -0 "$(cat "$run/tag.pid")" 2>/dev/null || break; sleep 0.1; done
    grep -q ready "$run/tag.log" || { cat "$run/tag.log" >&2; "$0" stop "$port"; exit 1; }
    echo "tag stand-in on $port (state $state): socat pid $(cat "$run/socat.pid"), stand-in pid $(cat "$run/tag.pid"), log $run/tag.log" ;;
stop)
    for p in tag socat; do
        if [ -f "$run/$p.pid" ]; then
            pid=$(cat "$run/$p.pid")
            kill "$pid" 2>/dev/null || true
            for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
            rm -f "$run/$p.pid"
        fi
    done ;;
shim)
    echo "$build/ptyshim.so" ;;
*)
    sed -n '2,11p' "$0" | sed 's/^# \{0,1\}//'; exit 2 ;;
esac

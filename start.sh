#!/usr/bin/env bash
# Builds G5 Host and the tag stand-in, starts the stand-in on its pseudo-terminal
# (/dev/ttyUSB0) with the given state file, then the program with the pty shim preloaded, and
# ends the stand-in when the program ends.
set -euo pipefail
root=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
cd "$root"
dotnet build -nologo -v q src/G5Host.vbproj
bash stubs/tag.sh build >/dev/null
bash stubs/tag.sh start "${1:-$root/stubs/build/tag-state.bin}"
trap 'bash stubs/tag.sh stop' EXIT
MONO_IOMAP=all LD_PRELOAD=$(bash stubs/tag.sh shim) LD_LIBRARY_PATH=$root/stubs/build mono src/bin/Debug/net48/G5Host.exe

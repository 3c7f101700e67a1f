#!/usr/bin/env bash
# The README's test command: builds the program, the tag stand-in and the tests, then runs the
# tests under Mono on a private Xvfb display with a temporary HOME (no real settings or registry
# are touched) and the pty shim preloaded, and ends with the line 'N passed, N failed'.
set -uo pipefail
root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
cd "$root"
dotnet build -nologo -v q -clp:ErrorsOnly tests/G5Host.Tests.vbproj || exit 1
bash stubs/tag.sh build >/dev/null || exit 1
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
export HOME=$(mktemp -d)
export TMPDIR=$HOME

display=:$((50 + RANDOM % 200))
Xvfb $display -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
xvfb=$!
for _ in $(seq 100); do xdpyinfo -display $display >/dev/null 2>&1 && break; sleep 0.1; done
DISPLAY=$display MONO_IOMAP=all LD_PRELOAD=$(bash stubs/tag.sh shim) LD_LIBRARY_PATH=$root/stubs/build \
    mono "$runner" tests/bin/Debug/net48/G5Host.Tests.dll -parallel none -noshadow -xml "$HOME/results.xml" "$@"
rc=$?
bash stubs/tag.sh stop
kill $xvfb 2>/dev/null
counts=$(grep -o '<assembly [^>]*>' "$HOME/results.xml" 2>/dev/null)
passed=$(echo "$counts" | sed -n 's/.* passed="\([0-9]*\)".*/\1/p')
failed=$(echo "$counts" | sed -n 's/.* failed="\([0-9]*\)".*/\1/p')
rm -rf "$HOME"
echo "${passed:-0} passed, ${failed:-0} failed"
[ $rc = 0 ] && [ -n "$passed" ] && [ "${failed:-1}" = 0 ]

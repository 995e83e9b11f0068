#!/usr/bin/env bash
# Builds the program, the probe stand-in, the pseudo-terminal fix and the tests, then runs the
# tests under Mono with xunit's net48 console runner, on an Xvfb display of its own when none is set.
set -eu -o pipefail
cd "$(dirname "$0")/.."
dotnet build -nologo -v q src/WindowsApplication1.vbproj
dotnet build -nologo -v q stubs/ProbeStandIn/ProbeStandIn.vbproj
gcc -shared -fPIC -O2 -o stubs/ptyfix/ptyfix.so stubs/ptyfix/ptyfix.c -ldl
dotnet build -nologo -v q tests/WindowsApplication1.Tests.vbproj
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1600x1000x24 >/dev/null 2>&1 &
  xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:97
  sleep 1
fi
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe)
out=$(mktemp)
status=0
LD_PRELOAD="$PWD/stubs/ptyfix/ptyfix.so" mono "$runner" tests/bin/WindowsApplication1.Tests.dll -parallel none | tee "$out" || status=$?
grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$out" |
  awk -F'[^0-9]+' '{ print $2 - $3 - $4 - $5 " passed, " $3 + $4 " failed, " $5 " skipped" }'
rm -f "$out"
exit $status

#!/usr/bin/env bash
# Starts the program with the probe stand-in: builds both and the pseudo-terminal fix, puts the
# stand-in behind socat on /dev/ttyUSB0 (settings: stubs/probe.ini, or the file given as $1), then
# runs the program under Mono with the fix preloaded. The stand-in stops when the program closes.
set -eu
cd "$(dirname "$0")/.."
ini=$(realpath "${1:-stubs/probe.ini}")
dotnet build -nologo -v q src/WindowsApplication1.vbproj
dotnet build -nologo -v q stubs/ProbeStandIn/ProbeStandIn.vbproj
gcc -shared -fPIC -O2 -o stubs/ptyfix/ptyfix.so stubs/ptyfix/ptyfix.c -ldl
socat PTY,link=/dev/ttyUSB0,raw,echo=0 EXEC:"mono $PWD/stubs/ProbeStandIn/bin/ProbeStandIn.exe $ini" &
socat=$!
trap 'kill $socat' EXIT
sleep 1
LD_PRELOAD="$PWD/stubs/ptyfix/ptyfix.so" mono src/bin/Debug/net48/WindowsApplication1.exe

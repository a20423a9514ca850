#!/usr/bin/env bash
# Builds eModbus and its tests, starts the stand-in device (stubs/device.sh) and runs the tests
# under Mono and Xvfb. Run from anywhere: bash tests/run.sh
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
dotnet build tests/eModbus.Tests -nologo -v q
# The registers that the tests read.
stubs/device.sh 1,2 100=1234 101=0xFFFE 102=1 103=0xFFFF 104=8 105=1 106=0x1008 107=0x1000 \
  200=0xFF 300=11 301=22 302=33 10000=5 10001=0xFFFF 10002=300
trap '"$root/stubs/device.sh" stop' EXIT
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
cd tests/eModbus.Tests/bin/Debug/net48
LD_PRELOAD="$root/stubs/build/ptyfix.so" MONO_IOMAP=all timeout 900 xvfb-run -a mono "$runner" eModbus.Tests.dll

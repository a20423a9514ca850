#!/usr/bin/env bash
# Stand-in serial Modbus device for eModbus (no device is attached to these machines).
#   stubs/device.sh ID[,ID...] [ADDR=VALUE ...]   starts it in the background and returns when ready
#   stubs/device.sh stop                          stops it
# A socat pty pair is the serial line: its program end is the link $PORT (default /dev/ttyUSB0),
# which the Connect dialog lists; on the other end runs a libmodbus RTU slave (device/slave.c)
# for the given slave ids, with the given holding registers. It also builds build/ptyfix.so,
# which the program and the tests preload (LD_PRELOAD) so that Mono's SerialPort opens the pty.
set -e
here=$(cd "$(dirname "$0")" && pwd)
out="$here/build"
port=${PORT:-/dev/ttyUSB0}
mkdir -p "$out"

if [ -f "$out/device.pid" ]; then
  kill $(cat "$out/device.pid") 2>/dev/null || true
  rm -f "$out/device.pid"
  sleep 0.3
fi
[ "$1" = stop ] && exit 0

gcc -shared -fPIC -O2 -o "$out/ptyfix.so" "$here/device/ptyfix.c" -ldl
gcc -O2 -o "$out/slave" "$here/device/slave.c" $(pkg-config --cflags --libs libmodbus)

socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$out/device-end" &
echo $! > "$out/device.pid"
for i in $(seq 50); do [ -e "$port" ] && [ -e "$out/device-end" ] && break; sleep 0.1; done
"$out/slave" "$out/device-end" "$@" &
echo $! >> "$out/device.pid"
sleep 0.3
kill -0 $! || { echo "device did not start" >&2; exit 1; }
echo "device on $port: slave $1"

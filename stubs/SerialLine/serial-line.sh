#!/usr/bin/env bash
# Stand-in for the serial cable between the PC and the analyser. socat joins two pseudo-terminals,
# linked as COM1 in run/pc and run/sim; each program runs with its working folder on one side,
# so opening COM1 opens the line. ptyshim.so (LD_PRELOAD) lets Mono's SerialPort open a pty,
# and SerialLauncher.exe raises SerialPort.DataReceived, which Mono never raises.
#   serial-line.sh MODE DATAFILE        the simulator (HPLCSIM) on the analyser's side
#   serial-line.sh MODE DATAFILE pc     and HPLCPC on the PC's side
# Build first (dotnet build HPLC.sln); run under a desktop or Xvfb.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
top=$(cd "$here/../.." && pwd)
bin=$top/bin
run=$top/run
mode=$1
data=$(cd "$(dirname "$2")" && pwd)/$(basename "$2")
[ -f "$bin/ptyshim.so" ] || gcc -shared -fPIC -O2 -o "$bin/ptyshim.so" "$here/ptyshim.c" -ldl
[ -f "$bin/libuser32.so" ] || gcc -shared -fPIC -O2 -o "$bin/libuser32.so" "$top/stubs/User32/user32.c" -lX11 -lXtst
export LD_PRELOAD=$bin/ptyshim.so LANG=ja_JP.UTF-8 MONO_IOMAP=all
mkdir -p "$run/pc" "$run/sim"
rm -f "$run/pc/COM1" "$run/sim/COM1"
trap 'kill $(jobs -p) 2>/dev/null || true' EXIT
socat "pty,link=$run/pc/COM1,raw,echo=0" "pty,link=$run/sim/COM1,raw,echo=0" &
until [ -e "$run/pc/COM1" ] && [ -e "$run/sim/COM1" ]; do sleep 0.1; done
(cd "$run/sim" && exec mono "$bin/SerialLauncher.exe" "$bin/HPLCSIM.exe" "$mode" "$data") &
if [ "${3:-}" = pc ]; then
  sleep 2
  (cd "$run/pc" && exec mono "$bin/SerialLauncher.exe" "$bin/HPLCPC.exe")
else
  wait
fi

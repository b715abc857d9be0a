#!/usr/bin/env bash
# Starts the controller stand-in: UnitSim (units 0..N-1, see UnitSim/UnitSim.vb) behind socat on a
# pty linked at /dev/ttyUSB0, which SerialPort.GetPortNames lists, and at FOLDER/COM1, the program's
# port name opened from its working folder. Runs until stopped (Ctrl-C); builds UnitSim if it is not built.
# Usage: bash stubs/units.sh FOLDER N [START_FILE of "unit,item,value" lines]
set -e
here=$(cd "$(dirname "$0")" && pwd)
exe=$here/UnitSim/bin/Debug/net48/UnitSim.exe
[ -f "$exe" ] || dotnet build "$here/UnitSim" -v q >&2
start=${3:+$(realpath "$3")}
echo "MONO_CONFIG=$(bash "$here/mono-serial.sh")"
socat pty,link=/dev/ttyUSB0,raw,echo=0 EXEC:"mono $exe $2 $start" & pid=$!
trap 'kill $pid 2>/dev/null; rm -f "$1/COM1"' EXIT INT TERM
while [ ! -e /dev/ttyUSB0 ]; do kill -0 $pid; sleep 0.1; done
ln -sfn /dev/ttyUSB0 "$1/COM1"
echo "units 0..$(($2 - 1)) on /dev/ttyUSB0 and $1/COM1"
wait $pid

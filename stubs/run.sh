#!/bin/bash
# Starts the program with its stand-ins for the serial line and the slave device: socat makes the
# pseudo-terminal COM0 in the program's working folder with the Modbus RTU slave stand-in
# (stubs/ModbusSlave) behind it, and the preload library stubs/ptyioctl.c lets Mono open it.
# Usage: bash stubs/run.sh [discrete inputs of the slave, input 0 first; 10110010 when left out]
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build -nologo -v q "$root/src" >/dev/null
dotnet build -nologo -v q "$root/stubs/ModbusSlave" >/dev/null
[ -f "$root/stubs/ptyioctl.so" ] || gcc -shared -fPIC -o "$root/stubs/ptyioctl.so" "$root/stubs/ptyioctl.c" -ldl
cd "$root/src/bin/Debug/net48"
rm -f COM0
socat pty,link=COM0,raw,echo=0 "EXEC:mono $root/stubs/ModbusSlave/bin/Debug/net48/ModbusSlave.exe ${1:-10110010}" &
trap "kill $!" EXIT
while [ ! -e COM0 ]; do sleep 0.1; done
LD_PRELOAD="$root/stubs/ptyioctl.so" mono XV107ModbusRTUMasterVBdemo.exe

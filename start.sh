#!/bin/bash
# Builds, opens the stand-in (stubs/spp-port.sh) for the port named in sio.dll beside the
# exe (COM3 without one), and starts the program with mono, from the exe's directory, on
# the current display. A scan: echo ABC123 > src/bin/Debug/net48/COM3.scanner
set -e
cd "$(dirname "$0")"
dotnet build src
root=$PWD
cd src/bin/Debug/net48
port=$(head -n 1 sio.dll 2>/dev/null | tr -d '\r')
port=${port:-COM3}
"$root/stubs/spp-port.sh" "$PWD" "$port" &
trap 'kill $(jobs -p)' EXIT
while [ ! -e "$port" ]; do sleep 0.1; done
LD_PRELOAD="$root/stubs/tiocm_shim.so" mono BlutoothSppKeyboardWedge.exe

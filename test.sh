#!/bin/bash
# Installs what is missing (Mono, Xvfb, openbox, socat, gcc), builds and runs the tests:
# on a display of their own (Xvfb with openbox) when none is set, against the stand-in
# for the scanner's port (stubs/spp-port.sh), with stubs/tiocm_shim.so preloaded.
set -e
cd "$(dirname "$0")"
for tool in mono Xvfb openbox socat gcc; do
    command -v $tool >/dev/null || missing=1
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb openbox socat gcc
fi

work=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$work"' EXIT
if [ -z "$DISPLAY" ]; then
    Xvfb -displayfd 3 -screen 0 1024x768x24 3>"$work/display" &
    while [ ! -s "$work/display" ]; do sleep 0.1; done
    export DISPLAY=:$(cat "$work/display")
    openbox 2>/dev/null &
fi
stubs/spp-port.sh "$work" COM3 &
while [ ! -e "$work/COM3" ]; do sleep 0.1; done

SPP_PORT="$work/COM3" LD_PRELOAD="$PWD/stubs/tiocm_shim.so" dotnet test tests

#!/bin/bash
# Stand-in for the Bluetooth SPP scanner's virtual COM port (a device; not the project's code).
# Usage: stubs/spp-port.sh DIR PORT   (runs until killed)
# A pseudo-terminal pair from socat: DIR/PORT (such as COM3) is the end the program opens,
# as Mono's SerialPort opens a port name as a path; a line written to DIR/PORT.scanner
# stands for a scan. It also builds stubs/tiocm_shim.so, which the program needs under
# LD_PRELOAD to open a pseudo-terminal as a serial port.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
[ "$here/tiocm_shim.so" -nt "$here/tiocm_shim.c" ] ||
    gcc -shared -fPIC -o "$here/tiocm_shim.so" "$here/tiocm_shim.c" -ldl
exec socat pty,link="$1/$2",raw,echo=0 pty,link="$1/$2.scanner",raw,echo=0

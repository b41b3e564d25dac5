#!/bin/sh
# Starts the serial-device stand-ins (sim.py) and, after "--", the program with the pty shim preloaded.
# Usage: stubs/serial/run-sims.sh [--no-auto] [--lap S] DEVICE[=N|=PATH]... [-- PROGRAM ARGS...]
# Devices get /dev/ttyUSB0, 1, ... in order unless =N or =PATH is given. Commands go to stdin; quit or Ctrl-C ends all.
here=$(cd "$(dirname "$0")" && pwd)
shim=$here/libptyshim.so
[ "$shim" -nt "$here/../native/ptyshim.c" ] || gcc -shared -fPIC -O2 -o "$shim" "$here/../native/ptyshim.c" -ldl || exit 1
sims=""
while [ $# -gt 0 ] && [ "$1" != "--" ]; do sims="$sims $1"; shift; done
[ "$1" = "--" ] && shift
if [ $# -gt 0 ]; then
    (sleep 1; LD_PRELOAD="$shim${LD_PRELOAD:+:$LD_PRELOAD}" exec "$@") &
    prog=$!
else
    echo "run the program with LD_PRELOAD=$shim"
fi
python3 "$here/sim.py" $sims
[ -n "$prog" ] && kill "$prog" 2>/dev/null
exit 0

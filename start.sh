#!/usr/bin/env bash
# Starts the program under Mono (inside Xvfb when there is no display). Build it first: dotnet build VALRELIO.sln
set -u
here="$(cd "$(dirname "$0")" && pwd)"
bin="$here/VALRELIO/src/bin/Debug/net48"
# Windows always has the per-user application-data folder that the licence dialog writes to.
mkdir -p "$HOME/.local/share"
export MONO_IOMAP=all
# Help > Website and Help > Index go to the stand-in browser and help viewer (see README).
export PATH="$here/stubs/browser:$PATH"
export MONO_HELP_VIEWER="$here/stubs/helpviewer/helpviewer"
# Lets Mono's SerialPort open the device simulators' pseudo-terminals (stubs/native/ptyshim.c).
export LD_PRELOAD="$bin/libptyshim.so${LD_PRELOAD:+:$LD_PRELOAD}"
cd "$bin" || exit 1
if [ -n "${DISPLAY:-}" ]; then exec mono VALRELIO.exe "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono VALRELIO.exe "$@"

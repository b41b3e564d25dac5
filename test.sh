#!/usr/bin/env bash
# Builds everything, then runs both test suites under Mono (inside Xvfb when there is no display).
set -uo pipefail
cd "$(dirname "$0")"
dotnet build VALRELIO.sln -nologo -v q || exit 1
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
# The tests write settings to the registry, which Mono keeps under $HOME: give them a fresh one.
export HOME="$(mktemp -d)"
# Lets Mono's SerialPort open the simulators' pseudo-terminals (stubs/native/ptyshim.c).
export LD_PRELOAD="$PWD/VALRELIO/tests/bin/Debug/net48/libptyshim.so"
xvfb=(); [ -n "${DISPLAY:-}" ] || xvfb=(xvfb-run -a -s "-screen 0 1280x1024x24")
"${xvfb[@]}" mono "$runner" \
  GALDALOR.Instruments/tests/bin/Debug/net48/GALDALOR.Instruments.Tests.dll \
  VALRELIO/tests/bin/Debug/net48/VALRELIO.Tests.dll -noshadow -parallel none | tee /tmp/valrelio-tests.log
rc=${PIPESTATUS[0]}
awk '/Total: [0-9]+/ { gsub(",", ""); for (i = 1; i <= NF; i++) { if ($i == "Total:") t += $(i+1); if ($i == "Errors:") e += $(i+1); if ($i == "Failed:") f += $(i+1) } }
     END { printf "%d passed, %d failed\n", t - f - e, f + e }' /tmp/valrelio-tests.log
exit $rc

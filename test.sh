#!/bin/bash
# Builds everything in the solution and runs the tests under Mono with a virtual display.
# Prints the plain closing line "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")"
dotnet build ScaleMonitor.sln -nologo -v q || exit 1
if [ -z "$DISPLAY" ]; then
  n=99; while [ -e /tmp/.X11-unix/X$n ] || [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
  Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &
  XVFB=$!; export DISPLAY=:$n; sleep 1
fi
# The spooler's label printer: a local CUPS queue "Labels" printing to build/labels.prn (root, loopback only).
[ -x /usr/sbin/cupsd ] && bash stubs/cups/setup.sh "$PWD/build/labels.prn"
export MONO_IOMAP=all
# The scale stand-in's serial line is a pty: Mono's SerialPort opens it through the modem-line shim.
export LD_PRELOAD=$PWD/build/libttyshim.so
# The runner is copied beside the program: the code's AppPath (the running program's folder) is then build/.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.* build/
(cd build && timeout 1800 mono xunit.console.exe Tests.dll -noshadow) 2>&1 | tee build/test-output.txt
rc=$?
[ -n "$XVFB" ] && kill $XVFB 2>/dev/null
line=$(grep -ao "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*" build/test-output.txt | tail -1)
total=$(echo "$line" | sed 's/Total: \([0-9]*\).*/\1/'); errors=$(echo "$line" | sed 's/.*Errors: \([0-9]*\).*/\1/')
failed=$(echo "$line" | sed 's/.*Failed: \([0-9]*\)/\1/')
[ -z "$line" ] && { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - failed)) passed, $((failed + errors)) failed"
[ "$rc" -eq 0 ] && [ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]

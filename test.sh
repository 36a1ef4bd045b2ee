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
# The tests run in the runner's own AppDomain (-noappdomain): Mono can hang for ever unloading a test AppDomain
# (seen here: its Timer-Scheduler thread aborted mid-unload, then the runner's Environment.Exit waited on the
# unload). The tests' settings (App.config) are then the runner's.
cp build/Tests.dll.config build/xunit.console.exe.config
# Each test class runs in a mono of its own, in a fixed order: no class meets the state (windows, timers, threads,
# settings) that another left behind. Each test's start and end go to build/test-output.txt; a class that has not
# ended after 300 s (the slowest takes about 40 s) has its threads' stacks written there (Mono's SIGQUIT) and is
# ended; a class without a summary names the test it was in.
: > build/test-output.txt
passed=0; failed=0
for class in $(grep -l "<Fact" tests/*.vb | xargs grep -ho "^Public Class \w*Tests\b" | awk '{print $3}' | sort); do
  (cd build && exec mono xunit.console.exe Tests.dll -noshadow -noappdomain -verbose -class "Tests.$class") > build/test-class.txt 2>&1 &
  pid=$!
  for i in $(seq 300); do kill -0 $pid 2>/dev/null || break; sleep 1; done
  if kill -0 $pid 2>/dev/null; then
    kill -QUIT $pid; sleep 10; kill -9 $pid
  fi
  wait $pid 2>/dev/null
  cat build/test-class.txt >> build/test-output.txt
  sed '/Full thread dump/,$d' build/test-class.txt | grep -av "\[STARTING\]\|\[FINISHED\]\|xUnit.net Console\|Discover\|Starting: \|Finished: \|TEST EXECUTION\|Total: \|^\s*$"
  line=$(grep -ao "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*" build/test-class.txt | tail -1)
  if [ -z "$line" ]; then
    awk -v RS= '/ at Tests\./' build/test-class.txt | head -25
    echo "$class: no summary; the last test started:$(grep -a "\[STARTING\]" build/test-class.txt | tail -1)"
    failed=$((failed + 1))
    continue
  fi
  read total errors fails <<< "$(echo "$line" | tr -cs '0-9' ' ')"
  echo "$class: $((total - fails)) passed, $((fails + errors)) failed"
  passed=$((passed + total - fails)); failed=$((failed + fails + errors))
done
[ -n "$XVFB" ] && kill $XVFB 2>/dev/null
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

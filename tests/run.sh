#!/usr/bin/env bash
# The README's test command: builds both programs, the stand-ins and the tests, and runs the
# tests under Mono and Xvfb, one runner per test class (each class starts the program afresh);
# prints "N passed, N failed" at the end. Results are read from the runner's verbose lines, since
# Mono may time out finalizing the test domain after the tests have run.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
# Mono's file dialog remembers its last folder in ~/.mono/mwf_config; when that folder is gone (a
# clone since deleted) the dialog refuses every chosen file, so the tests start without it.
rm -f ~/.mono/mwf_config
out=tests/bin/Debug/net48
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
passed=0 failed=0
# One X server for all the runs; it must not reset when a runner, its last client, leaves, since a
# runner that connects during the reset is dropped and cannot open the display.
display=:$(( 90 + RANDOM % 100 ))
Xvfb "$display" -screen 0 1024x768x24 -nolisten tcp -noreset >/dev/null 2>&1 & xvfb=$!
trap 'kill $xvfb 2>/dev/null' EXIT
export DISPLAY=$display
for i in $(seq 50); do xdpyinfo >/dev/null 2>&1 && break; sleep 0.2; done
for class in $(grep -ho "^Public Class [A-Za-z]*Tests" tests/*.vb | awk '{print $3}' | sort); do
  log="$out/$class.log"
  timeout 1200 mono "$runner" "$out/Tests.dll" -class "Tests.$class" -parallel none -noshadow -verbose 2>&1 | tee "$log"
  started=$(grep -c '\[STARTING\]' "$log")
  finished=$(grep -c '\[FINISHED\]' "$log")
  bad=$(grep -c '\[FAIL\]$' "$log")
  if [ "$started" -eq 0 ] || [ "$started" -ne "$finished" ]; then
    echo "$class: the test runner ended before its tests did"
    bad=$((bad + started - finished + 1))
  fi
  passed=$((passed + finished - $(grep -c '\[FAIL\]$' "$log"))); failed=$((failed + bad))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

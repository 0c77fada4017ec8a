#!/usr/bin/env bash
# The README's test command: builds both programs, the stand-ins and the tests, and runs the
# tests under Mono and Xvfb; prints "N passed, N failed" at the end.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
out=tests/bin/Debug/net48
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
rm -f "$out/results.xml"
timeout 2400 xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" "$out/Tests.dll" -xml "$out/results.xml" -parallel none -noshadow
rc=$?
if [ -f "$out/results.xml" ]; then
  total=$(grep -o 'total="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*')
  failed=$(grep -o 'failed="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*')
  skipped=$(grep -o 'skipped="[0-9]*"' "$out/results.xml" | head -1 | grep -o '[0-9]*')
  echo "$((total - failed - skipped)) passed, $failed failed"
else
  echo "the test runner ended without writing its results"
  exit 1
fi
exit $rc

#!/usr/bin/env bash
# Builds the solution and runs the xunit tests under Mono and Xvfb (the README's test command).
# Each test class runs in a process of its own, one test at a time: the forms share static state
# (the shared Combo flag, open windows) and Mono's GDI+ does not stand many window threads in one process.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build LoginAssistant.sln -nologo -v q
cd tests/LoginAssistant.Tests/bin/Debug/net48
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
rc=0
rm -f results-*.xml log-*.txt
# Mono's libgdiplus can die natively (a double free in GdipDeleteFont under load), and its crash
# reporter may then hang: a process that reports a native crash is ended, and a class whose process
# died without writing its results runs once more.
run_class() {
  MONO_IOMAP=all xvfb-run -a timeout -k 10 900 mono "$runner" LoginAssistant.Tests.dll -parallel none \
    -class "AssistantTests.$1" -xml "results-$1.xml" > "log-$1.txt" 2>&1 &
  local pid=$!
  while kill -0 $pid 2>/dev/null; do
    if grep -q "Native Crash Reporting" "log-$1.txt"; then
      sleep 10
      pkill -9 -f "^mono .*results-$1.xml" || true
    fi
    sleep 2
  done
  local status=0
  wait $pid || status=$?
  cat "log-$1.txt"
  return $status
}
for cls in $(grep -ho "^Public Class [A-Za-z0-9]*Tests" ../../../*.vb | awk '{print $3}' | sort); do
  for try in 1 2; do
    run_class "$cls" && break
    [ -f "results-$cls.xml" ] && { rc=1; break; }
    [ $try = 2 ] && rc=1 || echo "$cls: the test process died without results; running it again"
  done
done
python3 - <<'PY'
import glob, xml.etree.ElementTree as E
p = f = s = 0
for x in glob.glob('results-*.xml'):
    a = E.parse(x).getroot().find('assembly')
    p += int(a.get('passed')); f += int(a.get('failed')) + int(a.get('errors', 0)); s += int(a.get('skipped'))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $rc

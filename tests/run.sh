#!/usr/bin/env bash
# Builds the solution and runs the xunit tests under Mono and Xvfb (the README's test command).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build LoginAssistant.sln -nologo -v q
cd tests/LoginAssistant.Tests/bin/Debug/net48
rc=0
MONO_IOMAP=all xvfb-run -a mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  LoginAssistant.Tests.dll -parallel none -xml results.xml || rc=$?
python3 -c "
import xml.etree.ElementTree as E
a=E.parse('results.xml').getroot().find('assembly')
print(f\"{int(a.get('passed'))} passed, {int(a.get('failed'))+int(a.get('errors', 0))} failed, {a.get('skipped')} skipped\")" || true
exit $rc

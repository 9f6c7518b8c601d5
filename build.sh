#!/bin/bash
# Builds everything and runs all tests (under Mono and Xvfb) against the local PostgreSQL that
# stubs/db/setup.sh prepares. Prints "N passed, N failed" at the end.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build ReciboNET.slnx -nologo -v q -clp:NoSummary
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
mkdir -p .work && cd .work
rc=0
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" \
  ../tests/ReciboNETCore.CSharp.Tests/bin/Debug/net48/ReciboNETCore.CSharp.Tests.dll \
  ../tests/ReciboNET.Tests/bin/Debug/net48/ReciboNET.Tests.dll -noshadow -parallel none -xml results.xml || rc=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('results.xml').getroot().findall('assembly')
p = sum(int(x.get('passed', 0)) for x in a); f = sum(int(x.get('failed', 0)) + int(x.get('errors', 0)) for x in a)
print(f"{p} passed, {f} failed")
PY
exit $rc

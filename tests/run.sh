#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under Xvfb.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SncToSft.Tests.vbproj -nologo -v q || exit 1
out=tests/bin/Debug/net48
# The runner runs beside the tests, in their own domain: unloading a second domain can hang Mono.
cp -n ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$out/"
xvfb-run -a mono "$out/xunit.console.exe" \
  "$out/SncToSft.Tests.dll" -noshadow -noappdomain -parallel none -xml "$out/results.xml"
rc=$?
python3 - "$out/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print(f"{a.get('passed')} passed, {a.get('failed')} failed")
PY
exit $rc

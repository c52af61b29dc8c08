#!/usr/bin/env bash
# Builds the program, its stubs and the tests, then runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# The SQL Server replacement over MariaDB, and the databases from src/Database.
if [ -x stubs/SqlServer/start.sh ]; then stubs/SqlServer/start.sh; fi
if [ -x src/Database/load.sh ]; then src/Database/load.sh; fi
dotnet build tests/OBVITO.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
mkdir -p tests/results
rm -f tests/results/results.xml
set +e
xvfb-run -a mono "$runner" tests/bin/Debug/net48/OBVITO.Tests.dll -noshadow -parallel none -xml tests/results/results.xml
rc=$?
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
r = ET.parse('tests/results/results.xml').getroot()
p = sum(int(a.get('passed', 0)) for a in r.iter('assembly'))
f = sum(int(a.get('failed', 0)) + int(a.get('errors', 0) or 0) for a in r.iter('assembly'))
s = sum(int(a.get('skipped', 0)) for a in r.iter('assembly'))
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $rc

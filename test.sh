#!/usr/bin/env bash
# Builds the program, its stubs and the tests, then runs the tests under Mono and Xvfb.
# Arguments go to the xunit runner (for example -class OBVITO.Tests.MasterTests).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# The SQL Server replacement over MariaDB, and the databases from src/Database.
if [ -x stubs/SqlServer/start.sh ]; then stubs/SqlServer/start.sh; fi
# The mail server replacement, which the mail tests send to (settings EMAILSERVERNAME localhost, port 2526).
if [ -x stubs/Smtp/start.sh ]; then stubs/Smtp/start.sh; fi
if [ -x src/Database/load.sh ]; then src/Database/load.sh; fi
dotnet build tests/OBVITO.Tests.vbproj -nologo -v q
# The runner runs from the tests' folder without an app domain of its own: the tests find the
# program's settings there, and no domain unload finalizes the screens' forms at the end.
out=tests/bin/Debug/net48
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
cp "$pkgs"/xunit.runner.console/2.9.3/tools/net472/* "$out/"
mkdir -p tests/results
rm -f tests/results/results.xml tests/results/runner.pid
# The results file is written once every test has run. Mono may still end the process with an
# error afterwards, while it finalizes the screens' forms; the results file decides. A native crash
# there (libgdiplus freeing a font) leaves Mono spinning in its crash reporter, so once the file is
# written the run has a minute to end; if it is still running then, the mono that this run started
# (its id is written to runner.pid before it starts) is stopped, and nothing else.
(cd "$out" && xvfb-run -a sh -c 'echo $$ >../../../results/runner.pid; exec mono xunit.console.exe OBVITO.Tests.dll -noshadow -noappdomain -parallel none -xml ../../../results/results.xml "$@"' runner "$@") &
run=$!
while kill -0 "$run" 2>/dev/null && [ ! -s tests/results/results.xml ]; do sleep 2; done
for _ in $(seq 30); do kill -0 "$run" 2>/dev/null || break; sleep 2; done
if kill -0 "$run" 2>/dev/null; then kill -KILL "$(cat tests/results/runner.pid)" 2>/dev/null || true; fi
wait "$run" || true
python3 - <<'PY'
import xml.etree.ElementTree as ET
r = ET.parse('tests/results/results.xml').getroot()
p = sum(int(a.get('passed', 0)) for a in r.iter('assembly'))
f = sum(int(a.get('failed', 0)) + int(a.get('errors', 0) or 0) for a in r.iter('assembly'))
s = sum(int(a.get('skipped', 0)) for a in r.iter('assembly'))
print(f"{p} passed, {f} failed, {s} skipped")
raise SystemExit(1 if f or not p else 0)
PY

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
rm -f tests/results/*.xml tests/results/*.log tests/results/runner.pid
# Runs the tests that its arguments name; $1 names the results file. The results file is written
# once every test has run. Mono may still end the process with an error afterwards, while it
# finalizes the screens' forms; the results file decides. A native crash (libgdiplus under load,
# in a test or at that end) leaves Mono spinning in its crash reporter: once the file is written the
# run has a minute to end, and a crash before it, or 10 minutes without it, ends the run at once.
# Then the mono that this run started (its id is written to runner.pid before it starts) and its
# children are stopped, and nothing else.
run() {
  local name=$1 t=0; shift
  (cd "$out" && xvfb-run -a sh -c 'echo $$ >../../../results/runner.pid; exec mono xunit.console.exe OBVITO.Tests.dll -noshadow -noappdomain -parallel none -xml "../../../results/$0.xml" "$@"' "$name" "$@") > >(tee "tests/results/$name.log") 2>&1 &
  local pid=$!
  while kill -0 "$pid" 2>/dev/null && [ ! -s "tests/results/$name.xml" ] && [ $t -lt 600 ] \
    && ! grep -qs 'Native Crash Reporting' "tests/results/$name.log"; do sleep 2; t=$((t + 2)); done
  if [ -s "tests/results/$name.xml" ]; then
    for _ in $(seq 30); do kill -0 "$pid" 2>/dev/null || break; sleep 2; done
  fi
  if kill -0 "$pid" 2>/dev/null; then
    pkill -KILL -P "$(cat tests/results/runner.pid)" 2>/dev/null || true
    kill -KILL "$(cat tests/results/runner.pid)" 2>/dev/null || true
  fi
  wait "$pid" || true
}
# With arguments, the runner gets them once. Without, each test class runs in a Mono of its own,
# so that such a crash costs that class alone; a class left without results, or whose Xvfb gave
# no display, runs once more.
if [ $# -gt 0 ]; then
  run results "$@"
else
  for c in $(sed -n 's/^Public Class \(.*Tests\)\r\?$/\1/p' tests/*.vb); do
    run "$c" -class "OBVITO.Tests.$c"
    if [ ! -s "tests/results/$c.xml" ] || grep -qs 'Could not open display' "tests/results/$c.log"; then
      echo "$c: no results, or no display from Xvfb; running it once more"
      rm -f "tests/results/$c.xml"
      run "$c" -class "OBVITO.Tests.$c"
      [ -s "tests/results/$c.xml" ] || lost="${lost:-} $c"
    fi
  done
fi
python3 - <<'PY'
import xml.etree.ElementTree as ET
import glob
r = [ET.parse(x).getroot() for x in glob.glob('tests/results/*.xml')]
p = sum(int(a.get('passed', 0)) for x in r for a in x.iter('assembly'))
f = sum(int(a.get('failed', 0)) + int(a.get('errors', 0) or 0) for x in r for a in x.iter('assembly'))
s = sum(int(a.get('skipped', 0)) for x in r for a in x.iter('assembly'))
print(f"{p} passed, {f} failed, {s} skipped")
raise SystemExit(1 if f or not p else 0)
PY
[ -z "${lost:-}" ] || { echo "no results for:$lost"; exit 1; }

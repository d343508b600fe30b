#!/usr/bin/env bash
# Builds everything (updater, CAD host stand-in and runner, plug-in) and runs every test under Mono and Xvfb.
# A test that fails is run once more on its own (dialog tests depend on the virtual screen's timing);
# the totals count a test by its last run.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
for p in 001_update/src/update.csproj stubs/CadHost/Runner/CadRunner.vbproj tests/update.Tests tests/ZalvaVio.Tests; do
  dotnet build "$p" -nologo -v q -clp:NoSummary
done
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
xunit="$pkgs/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp -d)
run() { timeout 1500 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$xunit" "$@" || true; }
# A run that left no results (the virtual screen didn't start) is made once more.
for a in update zalvavio; do
  dll=$([ $a = update ] && echo tests/update.Tests/bin/Debug/net48/update.Tests.dll || echo tests/ZalvaVio.Tests/bin/Debug/net48/ZalvaVio.Tests.dll)
  run "$dll" -xml "$out/$a.xml"
  [ -f "$out/$a.xml" ] || run "$dll" -xml "$out/$a.xml"
done
failed() { python3 - "$1" <<'PY'
import sys, xml.etree.ElementTree as ET
for t in ET.parse(sys.argv[1]).getroot().iter("test"):
    if t.get("result") == "Fail": print(t.get("type") + "." + t.get("method"))
PY
}
for a in update zalvavio; do
  [ -f "$out/$a.xml" ] || { echo "no results for $a"; exit 1; }
  dll=$([ $a = update ] && echo tests/update.Tests/bin/Debug/net48/update.Tests.dll || echo tests/ZalvaVio.Tests/bin/Debug/net48/ZalvaVio.Tests.dll)
  n=0
  for m in $(failed "$out/$a.xml"); do
    n=$((n+1)); echo "running again: $m"
    run "$dll" -method "$m" -xml "$out/$a.retry$n.xml"
  done
done
python3 - "$out" <<'PY'
import sys, os, xml.etree.ElementTree as ET
d = sys.argv[1]; res = {}
for a in ("update", "zalvavio"):
    for f in [a + ".xml"] + sorted(x for x in os.listdir(d) if x.startswith(a + ".retry")):
        p = os.path.join(d, f)
        if os.path.exists(p):
            for t in ET.parse(p).getroot().iter("test"):
                res[t.get("name")] = t.get("result")
p = sum(v == "Pass" for v in res.values()); f = sum(v == "Fail" for v in res.values()); s = sum(v == "Skip" for v in res.values())
print(f"{p} passed, {f} failed" + (f", {s} skipped" if s else ""))
sys.exit(1 if f or not res else 0)
PY

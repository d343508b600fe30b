#!/usr/bin/env bash
# Builds everything (updater, CAD host stand-in and runner, plug-in) and runs every test under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
for p in 001_update/src/update.csproj stubs/CadHost/Runner/CadRunner.vbproj tests/update.Tests tests/ZalvaVio.Tests; do
  dotnet build "$p" -nologo -v q -clp:NoSummary
done
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
xunit="$pkgs/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp -d)
status=0
timeout 1500 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$xunit" tests/update.Tests/bin/Debug/net48/update.Tests.dll -xml "$out/update.xml" || status=$?
timeout 1500 xvfb-run -a -s "-screen 0 1920x1080x24" mono "$xunit" tests/ZalvaVio.Tests/bin/Debug/net48/ZalvaVio.Tests.dll -xml "$out/zalvavio.xml" || status=$?
python3 - "$out"/*.xml <<'PY'
import sys, xml.etree.ElementTree as ET
p = f = s = 0
for x in sys.argv[1:]:
    for a in ET.parse(x).getroot().iter("assembly"):
        p += int(a.get("passed", 0)); f += int(a.get("failed", 0)); s += int(a.get("skipped", 0))
print(f"{p} passed, {f} failed" + (f", {s} skipped" if s else ""))
PY
exit $status

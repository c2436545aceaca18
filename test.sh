#!/usr/bin/env bash
# Builds every project of the solution, then runs every test assembly under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Weldetro.slnx -nologo -v q
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
mapfile -t assemblies < <(find "$PWD/tests" -path '*/bin/*' -name '*.Tests.dll' | sort)
export MONO_IOMAP=all
status=0
timeout 2400 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "${assemblies[@]}" -noshadow -xml tests/results.xml || status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('tests/results.xml').getroot().findall('assembly')
p = sum(int(x.get('passed', 0)) for x in a); f = sum(int(x.get('failed', 0)) + int(x.get('errors', 0)) for x in a)
s = sum(int(x.get('skipped', 0)) for x in a)
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status

#!/usr/bin/env bash
# Builds both programs, the stand-ins and the tests, starts BDAvt (PostgreSQL and the SQL Server
# stand-in, tests/db.sh) and runs every test under Mono and Xvfb.
set -eu
cd "$(dirname "$0")/.."
DB=$(mktemp -d /tmp/bdavt.XXXXXX)
bash tests/db.sh start "$DB"
trap 'bash tests/db.sh stop "$DB" >/dev/null' EXIT
for p in stubs/*/*.vbproj 001_CfgPos/src/CfgPos.vbproj 002_LanriVio/src/LanriVio.vbproj tests/*/*.Tests.vbproj; do
  dotnet build "$p" -nologo -v q
done
PKGS=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
RUNNER="$PKGS/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
rc=0
for t in tests/*/*.Tests.vbproj; do
  n=$(basename "$t" .vbproj)
  MONO_IOMAP=all xvfb-run -a mono "$RUNNER" "$(dirname "$t")/bin/Debug/net48/$n.dll" -xml "$DB/$n.xml" || rc=1
done
python3 - "$DB"/*.xml <<'PY'
import sys, xml.etree.ElementTree as ET
p = f = 0
for x in sys.argv[1:]:
    for a in ET.parse(x).getroot().iter('assembly'):
        p += int(a.get('passed', 0)); f += int(a.get('failed', 0)) + int(a.get('errors', 0))
print(f"{p} passed, {f} failed")
PY
exit $rc

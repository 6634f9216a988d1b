#!/usr/bin/env bash
# Builds everything and runs all the tests under Mono, against the SQL Server stand-in on a fresh
# data folder (started here unless one runs already) and under Xvfb when there is no display.
set -e
cd "$(dirname "$0")/.."
dotnet build Security.sln -c Release -v q -nologo
export SQL_DATA=${SQL_DATA:-$(mktemp -d)}
bash scripts/sqlserver.sh
if [ -z "$DISPLAY" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:97
  sleep 1
fi
export MONO_IOMAP=all
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner=$packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
set +e
mono "$runner" tests/bin/Release/net48/Security.Tests.dll --inprocess --workers=0 --noheader --work=tests/bin "$@"
code=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
r = ET.parse("tests/bin/TestResult.xml").getroot()
print(f"{r.get('passed')} passed, {r.get('failed')} failed")
PY
exit $code

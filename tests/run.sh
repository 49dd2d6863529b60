#!/usr/bin/env bash
# Builds the plug-in, the host stand-in and the tests, creates the test database (schema, no demo data)
# on this machine's PostgreSQL and runs the NUnit tests under Mono with an X server.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/GarlaRen.Tests/GarlaRen.Tests.vbproj -c Debug -nologo -v q
bash db/create.sh parkman_test
if [ -z "${DISPLAY:-}" ]; then
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 2; }
  export DISPLAY=:99
fi
export MONO_IOMAP=all
export ISH_DB="Host=localhost;Port=5432;Database=parkman_test;Username=parkman;Password=parkman"
runner=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe)
out=$(mktemp)
status=0
mono "$runner" tests/GarlaRen.Tests/bin/Debug/net48/GarlaRen.Tests.dll --noresult --workers=1 "$@" | tee "$out" || status=$?
# The plain closing line: "N passed, N failed".
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' "$out" | tail -1
rm -f "$out"
exit $status

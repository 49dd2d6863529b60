#!/usr/bin/env bash
# Starts the plug-in in the host stand-in on the demo database: builds the plug-in and the host,
# (re)creates the database parkman with the demo data, starts Xvfb when no DISPLAY is set, and runs
# the host under Mono. Usage: bash stubs/Host/start.sh
# (env ART = build folder, default /tmp/parkman-start; env PARKMAN_DB = another database name than parkman)
set -euo pipefail
cd "$(dirname "$0")/../.."
art=${ART:-/tmp/parkman-start}
dotnet build src/GarlaRen.vbproj --artifacts-path "$art" -nologo -v q
dotnet build stubs/Host/Host.vbproj --artifacts-path "$art" -nologo -v q
db=${PARKMAN_DB:-parkman}
bash db/create.sh "$db" demo
[ "$db" = parkman ] || export ISH_DB=${ISH_DB:-"Host=localhost;Port=5432;Database=$db;Username=parkman;Password=parkman"}
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 & sleep 2; }
fi
export MONO_IOMAP=all
exec mono "$art/bin/Host/debug/Host.exe" "$art/bin/GarlaRen/debug/GarlaRen.dll" "$art/bin/Host/debug/demo-drawing.txt"

#!/usr/bin/env bash
# Starts the SQL Server stand-in (data in ./data, made from src/Database the first time) and the
# program on the display ($DISPLAY, or a new Xvfb display when there is none).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build stubs/SqlServer -c Release -v q -nologo
dotnet build src -v q -nologo
dotnet build stubs/Weighbridge -c Release -v q -nologo
rm -f WEIGHBRIDGE; . stubs/Weighbridge/weighbridge.sh "$(mktemp -d)" .
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  dotnet stubs/SqlServer/bin/Release/net10.0/SqlServer.dll 1433 data src/Database > data.log 2>&1 &
  for i in $(seq 1 100); do grep -q listening data.log 2>/dev/null && break; sleep 0.2; done
fi
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x800x24" mono src/bin/Debug/net48/CALRITEC.exe; fi
exec mono src/bin/Debug/net48/CALRITEC.exe

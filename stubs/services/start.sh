#!/bin/bash
# Starts the stand-ins for the vendor's web services on this machine and prints the setting that
# points the program at them. Usage: stubs/services/start.sh [port]   (default 2120)
set -euo pipefail
cd "$(dirname "$0")"
PORT="${1:-2120}"
[ -f bin/Debug/ZenraLiaServices.exe ] || dotnet build Services.vbproj -nologo -v q >/dev/null
pkill -f "ZenraLiaServices.exe $PORT" 2>/dev/null || true
nohup mono bin/Debug/ZenraLiaServices.exe "$PORT" > /tmp/zenralia-services.log 2>&1 &
for i in $(seq 1 60); do
    curl -s -o /dev/null "http://localhost:$PORT/upd.asmx" && break
    sleep 0.5
done
echo "export ZENRALIA_SERVICES=http://localhost:$PORT/"

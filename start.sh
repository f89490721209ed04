#!/bin/bash
# Starts the web-service stand-ins, then the program under Mono (see README).
set -euo pipefail
cd "$(dirname "$0")"
[ -f 005_ZenraLia/src/bin/Debug/ZenraLia.exe ] || dotnet build ZenraLia.sln -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
export ZENRALIA_ROOT="${ZENRALIA_ROOT:-$HOME/.zenralia/}"
mkdir -p "$ZENRALIA_ROOT"
eval "$(stubs/services/start.sh 2120)"
if [ -n "${DISPLAY:-}" ]; then
    mono 005_ZenraLia/src/bin/Debug/ZenraLia.exe
else
    xvfb-run -a mono 005_ZenraLia/src/bin/Debug/ZenraLia.exe
fi

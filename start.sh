#!/bin/bash
# Installs the program into AppDataPath, starts the web-service stand-ins, then the program under Mono (see README).
set -euo pipefail
cd "$(dirname "$0")"
[ -f 005_ZenraLia/src/bin/Debug/ZenraLia.exe ] || dotnet build ZenraLia.sln -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all
export ZENRALIA_ROOT="${ZENRALIA_ROOT:-$HOME/.zenralia/}"
mkdir -p "$ZENRALIA_ROOT"
bash install.sh
eval "$(stubs/services/start.sh 2120)"
if [ -n "${DISPLAY:-}" ]; then
    mono "${ZENRALIA_ROOT}jalsaren.gr/Passe-Partout/ZenraLia.exe"
else
    xvfb-run -a mono "${ZENRALIA_ROOT}jalsaren.gr/Passe-Partout/ZenraLia.exe"
fi

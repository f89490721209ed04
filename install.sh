#!/bin/bash
# Installs the built program into AppDataPath, where it lives on Windows (see README), with the zip
# library also as the Ionic.Zip.dll the program checks for before it makes a data file.
set -euo pipefail
cd "$(dirname "$0")"
D="${ZENRALIA_ROOT}jalsaren.gr/Passe-Partout"
mkdir -p "$D"
cp 005_ZenraLia/src/bin/Debug/* "$D/"
cp "$D/DotNetZip.dll" "$D/Ionic.Zip.dll"

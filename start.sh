#!/usr/bin/env bash
# Builds and starts PelreFen under Mono: makes PelreFen.dat from src/PelreFen.sql when it is
# absent, sets up the PDF printer stand-in, points fontconfig at fonts.conf (the forms' font
# stand-in), and runs under Xvfb when no display is set.
set -e
cd "$(dirname "$0")"
dotnet build src/PelreFen.vbproj -nologo -v q
out=src/bin/Debug/net48
[ -f "$out/PelreFen.dat" ] || sqlite3 "$out/PelreFen.dat" < src/PelreFen.sql
bash printer-setup.sh
export FONTCONFIG_FILE="$PWD/fonts.conf"
cd "$out"
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then exec mono PelreFen.exe; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono PelreFen.exe

#!/bin/bash
# Starts the program under Mono. Usage: ./start.sh [working-folder [project.inp]]
# Builds it, lays out the Windows install folder C:\MB_Software\MB_Muro_3.0 below the working
# folder (default ~/QuaroLia) with INFO.txt and the manual, puts stubs/ (cmd.exe) on PATH,
# sets MONO_IOMAP=all so the program's backslash paths map there, maps the report font Lucida
# Console to a fixed-width one (fontconfig/), and starts Xvfb with
# openbox when no display is set.
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
WORK=$(mkdir -p "${1:-$HOME/QuaroLia}" && cd "${1:-$HOME/QuaroLia}" && pwd)
dotnet build "$HERE/src/QuaroLia.vbproj" -c Release -v q -nologo -clp:ErrorsOnly >&2
INST="$WORK/C:/MB_Software/MB_Muro_3.0"
mkdir -p "$INST"
for f in INFO.txt Manuale_Uso.pdf; do [ -f "$HERE/src/$f" ] && cp "$HERE/src/$f" "$INST/"; done
export MONO_IOMAP=all PATH="$HERE/stubs:$PATH" FONTCONFIG_FILE="$HERE/fontconfig/fonts.conf"
if [ -z "$DISPLAY" ]; then
    export DISPLAY=:${QUAROLIA_DISPLAY:-77}
    Xvfb "$DISPLAY" -screen 0 1600x1200x24 >/dev/null 2>&1 &
    sleep 1
    openbox >/dev/null 2>&1 &
fi
cd "$WORK"
exec mono "$HERE/src/bin/Release/net48/QuaroLia.exe" "${@:2}"

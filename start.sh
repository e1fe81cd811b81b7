#!/bin/bash
# Starts the program under Mono. Usage: ./start.sh [working-folder [project.inp]]
# Builds it, lays out below the working folder (default ~/QuaroLia) the Windows install folder
# that Form1_Load names, with INFO.txt and the manual, puts stubs/ (cmd.exe) on PATH, sets
# MONO_IOMAP=all so the program's backslash paths map there, maps the report font Lucida
# Console to a fixed-width one (fontconfig/), and starts Xvfb with openbox when no display is set.
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
WORK=$(mkdir -p "${1:-$HOME/QuaroLia}" && cd "${1:-$HOME/QuaroLia}" && pwd)
[ -n "$2" ] && set -- "$1" "$(realpath "$2")" "${@:3}"
dotnet build "$HERE/src/QuaroLia.vbproj" -c Release -v q -nologo -clp:ErrorsOnly >&2
INST_WIN=$(sed -n 's/^ *Directory_Installazione = "\(.*\)"/\1/p' "$HERE/src/Form1.8.vb")
INST="$WORK/${INST_WIN//\\//}"
mkdir -p "$INST"
for f in INFO.txt Manuale_Uso.pdf; do [ -f "$HERE/src/$f" ] && cp "$HERE/src/$f" "$INST/"; done
export MONO_IOMAP=all PATH="$HERE/stubs:$PATH" FONTCONFIG_FILE="$HERE/fontconfig/fonts.conf"
if [ -z "$DISPLAY" ]; then
    export DISPLAY=:${QUAROLIA_DISPLAY:-77}
    Xvfb "$DISPLAY" -screen 0 1600x1200x24 >/dev/null 2>&1 &
    for i in $(seq 50); do [ -e "/tmp/.X11-unix/X${DISPLAY#:}" ] && break; sleep 0.1; done
    openbox >/dev/null 2>&1 &
fi
cd "$WORK"
exec mono "$HERE/src/bin/Release/net48/QuaroLia.exe" "${@:2}"

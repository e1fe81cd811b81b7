#!/bin/bash
# Builds the program and runs its tests under Mono: MONO_IOMAP=all for the program's Windows
# paths, and Xvfb with openbox as the display when none is set.
set -o pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
if [ -z "$DISPLAY" ]; then
    export DISPLAY=:${QUAROLIA_DISPLAY:-91}
    Xvfb "$DISPLAY" -screen 0 1600x1200x24 >/dev/null 2>&1 &
    for i in $(seq 50); do [ -e "/tmp/.X11-unix/X${DISPLAY#:}" ] && break; sleep 0.1; done
    openbox >/dev/null 2>&1 &
    sleep 1
fi
dotnet test tests/QuaroLia.Tests.vbproj -nologo -clp:ErrorsOnly 2>&1 | grep -v "warning BC" | tee /tmp/quarolia-test.log
rc=$?
# The runner's summary, as the plain closing line "N passed, N failed".
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/\2 passed, \1 failed/p' /tmp/quarolia-test.log | tail -1
exit $rc

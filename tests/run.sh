#!/usr/bin/env bash
# Builds WaterNet and runs its tests under Mono: starts the serial line stand-in (stubs/line.sh)
# and, when no DISPLAY is set, an Xvfb display; ends both when the tests end.
cd "$(dirname "$0")/.."
root=$PWD
rm -f /tmp/waternet-base
bash stubs/line.sh &
line=$!
trap 'kill $line $xvfb 2>/dev/null; wait $line' EXIT
if [ -z "$DISPLAY" ]; then
    Xvfb :97 -screen 0 1600x1200x24 >/dev/null 2>&1 &
    xvfb=$!
    export DISPLAY=:97
fi
for i in $(seq 50); do [ -e /tmp/waternet-base ] && break; sleep 0.2; done
MONO_IOMAP=all LD_PRELOAD=$root/stubs/preload.so timeout 1800 dotnet test tests/WaterNet.Tests.vbproj "$@"

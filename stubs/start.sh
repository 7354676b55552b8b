#!/usr/bin/env bash
# Starts WaterNet as a user would, with stand-ins for what this machine lacks: the serial line
# (stubs/line.sh, /dev/ttyACM0) and the base station with its nodes on the line's other end
# (stubs/BaseStation). Usage: bash stubs/start.sh [FOLDER [NODE ...]]  (default: site, nodes 2 3)
# FOLDER is the working directory: its Waternet.ini (made with Porta = /dev/ttyACM0 when there is
# none) and its C:/WATERNET folders. Needs a display (DISPLAY). Ends what it started on exit.
root=$(cd "$(dirname "$0")/.." && pwd)
site=${1:-site}
shift
nodes=${*:-2 3}
set -e
[ -f "$root/src/bin/Debug/net48/WaterNet.exe" ] || dotnet build "$root/src/WaterNet.vbproj"
[ -f "$root/stubs/BaseStation/bin/Debug/net48/BaseStation.exe" ] || dotnet build "$root/stubs/BaseStation/BaseStation.vbproj"
mkdir -p "$site/C:/WATERNET/PROGRAMMS" "$site/C:/WATERNET/LOGS" "$site/C:/WATERNET/INI"
cd "$site"
[ -f Waternet.ini ] || printf 'Porta = /dev/ttyACM0\r\n' > Waternet.ini
[ -f Waternet.prg ] || : > Waternet.prg        # the default Prog_File: the program starts on a box without one
rm -f /tmp/waternet-base
bash "$root/stubs/line.sh" /tmp/waternet-base &
line=$!
trap 'kill $base $line 2>/dev/null; wait $line' EXIT
for i in $(seq 50); do [ -e /tmp/waternet-base ] && break; sleep 0.2; done
export LD_PRELOAD=$root/stubs/preload.so MONO_IOMAP=all
mono "$root/stubs/BaseStation/bin/Debug/net48/BaseStation.exe" /tmp/waternet-base $nodes &
base=$!
mono "$root/src/bin/Debug/net48/WaterNet.exe"

#!/usr/bin/env bash
# Stand-in for the USB serial line to the base station: a socat pseudo-terminal pair whose program
# end is linked as /dev/ttyACM0 (Mono's port list shows it first) and whose base end is linked as
# $1 (default /tmp/waternet-base). Mono's SerialPort opens a pty only with stubs/preload.so
# preloaded, which this script builds when it is missing. Never use /dev/ttyS0: it is this
# machine's console line. Runs socat in the foreground until it is stopped.
cd "$(dirname "$0")"
[ preload.so -nt preload.c ] || gcc -shared -fPIC -o preload.so preload.c -ldl || exit 1
exec socat pty,link=/dev/ttyACM0,raw,echo=0 pty,link="${1:-/tmp/waternet-base}",raw,echo=0

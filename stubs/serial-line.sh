#!/usr/bin/env bash
# What the serial line to the transmitter stand-in needs here: builds stubs/pty-modem-lines.c
# (Mono's SerialPort.Open fails on a pseudo-terminal without it) and runs the command it is
# given with that library preloaded. A real transmitter's port does not need it.
# Usage: bash stubs/serial-line.sh COMMAND [ARGS...]
set -e
here=$(cd "$(dirname "$0")" && pwd)
lib="$here/bin/pty-modem-lines.so"
if [ ! -f "$lib" ] || [ "$here/pty-modem-lines.c" -nt "$lib" ]; then
  mkdir -p "$here/bin"
  gcc -shared -fPIC -O2 -o "$lib" "$here/pty-modem-lines.c" -ldl
fi
LD_PRELOAD="$lib${LD_PRELOAD:+:$LD_PRELOAD}" exec "$@"

#!/usr/bin/env bash
# Stand-in for a serial cable to a bus of flow meters: brings up a pseudo-terminal pair (socat), the
# program's end linked as $LINE_PORT (default /dev/ttyUSB0), and the simulated meters (DeviceSim) on
# the other end. Usage: start-line.sh [ADDR ...]   (hex bus addresses, default 11 12: the
# program's default RS-485 bus table has device 1 at address 11)
# Optional env: LINE_PORT, LINE_DIR, SIM_DELAY (reply delay ms, default 50), DEVICESIM_EXE (prebuilt).
# Progress goes to stderr; stdout gets the exports the program needs, so:
#   eval "$(stubs/line/start-line.sh 11 12)"   then run mono BelreDor.exe
set -euo pipefail
source "$(dirname "${BASH_SOURCE[0]}")/line-env.sh"
[ $# -gt 0 ] || set -- 11 12
# Only links are replaced: a real device under that name is left alone.
[ ! -e "$LINE_PORT" ] || [ -L "$LINE_PORT" ] || { echo "$LINE_PORT is a real device; set LINE_PORT" >&2; exit 1; }
mkdir -p "$LINE_DIR"
"$(dirname "${BASH_SOURCE[0]}")/stop-line.sh" >/dev/null 2>&1 || true

# The modem-line ioctl stand-in that lets Mono's SerialPort.Open succeed on a pty.
if [ ! -f "$LINE_PRELOAD" ] || [ "$LINE_ROOT/stubs/line/ptymodem.c" -nt "$LINE_PRELOAD" ]; then
    gcc -shared -fPIC -O2 -o "$LINE_PRELOAD" "$LINE_ROOT/stubs/line/ptymodem.c" -ldl
fi

# The simulator: built once into $LINE_DIR/devicesim (rebuilt when a source is newer).
SIM_EXE="${DEVICESIM_EXE:-$LINE_DIR/devicesim/DeviceSim.exe}"
if [ -z "${DEVICESIM_EXE:-}" ]; then
    if [ ! -f "$SIM_EXE" ] || [ -n "$(find "$LINE_ROOT/stubs/DeviceSim" -name '*.vb*' -newer "$SIM_EXE" -print -quit)" ]; then
        echo "building DeviceSim..." >&2
        dotnet build "$LINE_ROOT/stubs/DeviceSim/DeviceSim.vbproj" -c Release -o "$LINE_DIR/devicesim" -nologo -v q >&2
    fi
fi

# The line. setsid keeps it out of the caller's process group; the pids are kept for stop-line.sh.
rm -f "$LINE_SIM"; [ ! -L "$LINE_PORT" ] || rm -f "$LINE_PORT"
setsid socat pty,rawer,echo=0,link="$LINE_PORT" pty,rawer,echo=0,link="$LINE_SIM" \
    </dev/null >"$LINE_DIR/socat.log" 2>&1 &
echo $! >"$LINE_DIR/socat.pid"
for _ in $(seq 50); do [ -e "$LINE_PORT" ] && [ -e "$LINE_SIM" ] && break; sleep 0.1; done
[ -e "$LINE_PORT" ] && [ -e "$LINE_SIM" ] || { echo "socat did not make the line" >&2; cat "$LINE_DIR/socat.log" >&2; exit 1; }

: >"$LINE_DIR/devicesim.log"
rm -f "$LINE_DIR/control"; mkfifo "$LINE_DIR/control"
setsid mono "$SIM_EXE" --port "$LINE_SIM" --delay "${SIM_DELAY:-50}" --control "$LINE_DIR/control" "$@" \
    </dev/null >>"$LINE_DIR/devicesim.log" 2>&1 &
echo $! >"$LINE_DIR/devicesim.pid"
for _ in $(seq 100); do grep -q '^READY' "$LINE_DIR/devicesim.log" && break; sleep 0.1; done
grep -q '^READY' "$LINE_DIR/devicesim.log" || { echo "DeviceSim did not start" >&2; cat "$LINE_DIR/devicesim.log" >&2; exit 1; }

echo "line up: program port $LINE_PORT, meters $* (log $LINE_DIR/devicesim.log)" >&2
echo "export LD_PRELOAD=$LINE_PRELOAD"
echo "export MONO_IOMAP=all"
echo "export BELREDOR_LINE_PORT=$LINE_PORT"

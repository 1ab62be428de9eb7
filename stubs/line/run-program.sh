#!/usr/bin/env bash
# Start command: brings up the stand-in line with two simulated meters (addresses 11 and 12, the
# addresses of devices 1 and 2 in the program's default RS-485 bus table; or
# those given as arguments), runs BelreDor on it, and stops the line when the program exits.
# In the program pick the port $LINE_PORT (default /dev/ttyUSB0) in Properties > Port Settings.
# Optional env: BELREDOR_EXE (default 001_BelreDor/src/bin/Debug/net48/BelreDor.exe, built if
# missing), LINE_PORT, LINE_DIR, SIM_DELAY. Uses the X display in $DISPLAY, else xvfb-run.
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
source "$HERE/line-env.sh"
EXE="${BELREDOR_EXE:-$LINE_ROOT/001_BelreDor/src/bin/Debug/net48/BelreDor.exe}"
if [ ! -f "$EXE" ]; then
    dotnet build "$LINE_ROOT/001_BelreDor/src/BelreDor.vbproj" -nologo -v q
fi
trap '"$HERE/stop-line.sh"' EXIT
trap 'exit 130' INT TERM
eval "$("$HERE/start-line.sh" "$@")"
cd "$(dirname "$EXE")"
if [ -n "${DISPLAY:-}" ]; then
    mono "$(basename "$EXE")"
else
    xvfb-run -a mono "$(basename "$EXE")"
fi

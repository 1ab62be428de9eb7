# Stand-in for a serial cable with a meter on it: the settings that start-line.sh, stop-line.sh and
# run-program.sh share. Sourced, not run. Each may be set beforehand in the environment.
#   LINE_PORT  the program's end of the line, under a name SerialPort.GetPortNames lists
#   LINE_DIR   run folder: the simulator's end (sim), pid files, logs, the built preload lib and simulator
LINE_ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)"
LINE_PORT="${LINE_PORT:-/dev/ttyUSB0}"
LINE_DIR="${LINE_DIR:-/tmp/belredor-line-$(basename "$LINE_PORT")}"
LINE_SIM="$LINE_DIR/sim"
LINE_PRELOAD="$LINE_DIR/ptymodem.so"

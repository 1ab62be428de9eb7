#!/usr/bin/env bash
# Stand-in for unplugging the serial cable: stops the simulated meters and the socat line that
# start-line.sh started (by their saved pids) and removes the port links.
source "$(dirname "${BASH_SOURCE[0]}")/line-env.sh"
# Running and not a zombie (a process whose parent has gone may wait unreaped).
alive() { [ -e "/proc/$1" ] && ! awk '{ exit ($3 != "Z") }' "/proc/$1/stat" 2>/dev/null; }
for name in devicesim socat; do
    pidfile="$LINE_DIR/$name.pid"
    if [ -f "$pidfile" ]; then
        pid="$(cat "$pidfile")"
        kill "$pid" 2>/dev/null && for _ in $(seq 30); do alive "$pid" || break; sleep 0.1; done
        alive "$pid" && kill -9 "$pid" 2>/dev/null
        rm -f "$pidfile"
    fi
done
rm -f "$LINE_SIM" "$LINE_DIR/control"
[ ! -L "$LINE_PORT" ] || rm -f "$LINE_PORT"

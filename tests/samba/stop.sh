#!/bin/bash
# Stops the Samba AD test server started by start.sh (by its pid file; same LEX_SAMBA_DIR).
d="${LEX_SAMBA_DIR:-/tmp/lex-samba}"
pid="$(cat "$d/run/samba.pid" 2>/dev/null)" || exit 0
[ "$(cat "/proc/$pid/comm" 2>/dev/null)" = samba ] || exit 0
kill -TERM "$pid" 2>/dev/null || exit 0
for i in $(seq 1 100); do
    kill -0 "$pid" 2>/dev/null || exit 0
    sleep 0.1
done
kill -9 "$pid" 2>/dev/null
exit 0

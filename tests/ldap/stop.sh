#!/bin/bash
# Stops the LEX test server started by start.sh (by its pid file).
run="${LEX_LDAP_DIR:-/tmp/lex-ldap}"
[ -f "$run/slapd.pid" ] || exit 0
pid="$(cat "$run/slapd.pid")"
[ "$(cat "/proc/$pid/comm" 2>/dev/null)" = slapd ] || exit 0
kill "$pid" 2>/dev/null || exit 0
for i in $(seq 1 50); do
    kill -0 "$pid" 2>/dev/null || exit 0
    sleep 0.1
done
kill -9 "$pid" 2>/dev/null
exit 0

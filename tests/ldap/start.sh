#!/bin/bash
# Starts the OpenLDAP test server for LEX on loopback with a fresh database from base.ldif.
#   LEX_LDAP_HOST (127.0.0.1)  LEX_LDAP_PORT (3890, ldap)  LEX_LDAPS_PORT (6360, ldaps)
#   LEX_LDAP_DIR  (/tmp/lex-ldap: config, database, pid file, self-signed certificate)
# Base DN dc=lex,dc=test; admin cn=admin,dc=lex,dc=test, password secret.
# Stop it with stop.sh (same environment).
set -e
here="$(cd "$(dirname "$0")" && pwd)"
host="${LEX_LDAP_HOST:-127.0.0.1}"
port="${LEX_LDAP_PORT:-3890}"
sport="${LEX_LDAPS_PORT:-6360}"
run="${LEX_LDAP_DIR:-/tmp/lex-ldap}"

if ! [ -x /usr/sbin/slapd ] || ! command -v ldapsearch >/dev/null || ! command -v openssl >/dev/null; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq slapd ldap-utils openssl >/dev/null
fi
export PATH="$PATH:/usr/sbin"

"$here/stop.sh" >/dev/null 2>&1 || true
for p in "$port" "$sport"; do
    if (exec 3<>"/dev/tcp/$host/$p") 2>/dev/null; then
        echo "start.sh: port $host:$p is in use (set LEX_LDAP_PORT / LEX_LDAPS_PORT)" >&2
        exit 1
    fi
done

rm -rf "$run"
mkdir -p "$run/db"
sed "s|@RUN@|$run|g" "$here/slapd.conf.in" > "$run/slapd.conf"
openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj "/CN=$host" \
    -addext "subjectAltName=IP:$host" -keyout "$run/server.key" -out "$run/server.crt" 2>/dev/null
slapadd -q -f "$run/slapd.conf" -l "$here/base.ldif"
slapd -f "$run/slapd.conf" -h "ldap://$host:$port/ ldaps://$host:$sport/"

for i in $(seq 1 50); do
    if ldapsearch -x -LLL -H "ldap://$host:$port" -b "" -s base namingContexts >/dev/null 2>&1; then
        echo "LDAP test server: ldap://$host:$port  ldaps://$host:$sport (self-signed: $run/server.crt)"
        echo "base dc=lex,dc=test  admin cn=admin,dc=lex,dc=test  password secret"
        exit 0
    fi
    sleep 0.2
done
echo "start.sh: slapd did not answer on ldap://$host:$port" >&2
exit 1

#!/bin/bash
# Starts the Samba AD DC test server for LEX on loopback (recipe: ../shared/SAMBA.md), freshly
# provisioned into LEX_SAMBA_DIR (/tmp/lex-samba), with the test data of data.ldif. Needs root.
#   ldap://127.0.0.1:389  ldaps://127.0.0.1:636 (CA: $LEX_SAMBA_DIR/tls/ca.crt)
#   bind Administrator@CORP.EXAMPLE, password Passw0rd!Test, base DC=corp,DC=example
#   OU=LexTest: users alice, bob, carol (password Passw0rd!User), group LexGroup (alice, bob);
#   user dave deleted (a tombstone under CN=Deleted Objects). Default password policy.
# Returns at once when it is already running. Stop it with stop.sh.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
d="${LEX_SAMBA_DIR:-/tmp/lex-samba}"
export PATH="$PATH:/usr/sbin"
adm='Administrator@CORP.EXAMPLE' admpw='Passw0rd!Test' base='DC=corp,DC=example'
info() {
    echo "Samba AD test server: ldap://127.0.0.1:389  ldaps://127.0.0.1:636 (CA: $d/tls/ca.crt)"
    echo "bind $adm  password $admpw  base $base"
}

pid="$(cat "$d/run/samba.pid" 2>/dev/null || true)"
if [ -n "$pid" ] && [ "$(cat "/proc/$pid/comm" 2>/dev/null)" = samba ]; then info; exit 0; fi
if (exec 3<>/dev/tcp/127.0.0.1/389) 2>/dev/null; then
    echo "start.sh: 127.0.0.1:389 is in use by another server" >&2; exit 1
fi

pkgs=(samba samba-ad-dc samba-ad-provision samba-dsdb-modules samba-vfs-modules winbind ldb-tools ldap-utils openssl)
missing=""
for p in "${pkgs[@]}"; do dpkg-query -W -f='${Status}' "$p" 2>/dev/null | grep -q 'ok installed' || missing=1; done
if [ -n "$missing" ]; then
    # Debian is not to start its own smbd/samba services during the install.
    rcd=""; [ -e /usr/sbin/policy-rc.d ] || { rcd=/usr/sbin/policy-rc.d; printf '#!/bin/sh\nexit 101\n' > $rcd; chmod +x $rcd; }
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends "${pkgs[@]}" \
        >/dev/null || { [ -z "$rcd" ] || rm -f $rcd; exit 1; }
    [ -z "$rcd" ] || rm -f $rcd
fi

# Provision with an empty config (else Debian's smb.conf is copied in), then write it afresh.
rm -rf "$d"
mkdir -p "$d/etc" "$d/tls" "$d/log" "$d/run"
: > "$d/etc/smb.conf"
samba-tool domain provision -s "$d/etc/smb.conf" --targetdir="$d" --realm=CORP.EXAMPLE --domain=CORP \
    --server-role=dc --dns-backend=SAMBA_INTERNAL --host-name=dc1 --host-ip=127.0.0.1 \
    --adminpass="$admpw" --option="interfaces = 127.0.0.1" --option="bind interfaces only = yes" \
    > "$d/log/provision.log" 2>&1 || { cat "$d/log/provision.log" >&2; exit 1; }

# A CA and a server certificate for 127.0.0.1, so that LDAPS clients can verify it.
openssl req -x509 -newkey rsa:2048 -nodes -days 30 -subj "/CN=LEX test CA" \
    -keyout "$d/tls/ca.key" -out "$d/tls/ca.crt" 2>/dev/null
openssl req -newkey rsa:2048 -nodes -subj "/CN=127.0.0.1" -keyout "$d/tls/server.key" 2>/dev/null |
    openssl x509 -req -days 30 -CA "$d/tls/ca.crt" -CAkey "$d/tls/ca.key" -CAcreateserial \
        -extfile <(echo "subjectAltName=IP:127.0.0.1") -out "$d/tls/server.crt" 2>/dev/null
chmod 600 "$d/tls/server.key" "$d/tls/ca.key"

cat > "$d/etc/smb.conf" <<CONF
[global]
	netbios name = DC1
	workgroup = CORP
	realm = CORP.EXAMPLE
	server role = active directory domain controller
	server services = ldap
	interfaces = 127.0.0.1
	bind interfaces only = yes
	ldap server require strong auth = no
	tls certfile = $d/tls/server.crt
	tls keyfile = $d/tls/server.key
	tls cafile = $d/tls/ca.crt
	private dir = $d/private
	lock directory = $d/lock
	state directory = $d/state
	cache directory = $d/cache
	binddns dir = $d/bind-dns
	pid directory = $d/run
	ncalrpc dir = $d/run/ncalrpc
	winbindd socket directory = $d/run/winbindd
	ntp signd socket directory = $d/run/ntp_signd
	log file = $d/log/samba.log
[sysvol]
	path = $d/state/sysvol
	read only = no
[netlogon]
	path = $d/state/sysvol/corp.example/scripts
	read only = no
CONF

samba -s "$d/etc/smb.conf" -D -M single -l "$d/log" --maximum-runtime=7200
up=""
for i in $(seq 1 120); do
    if ldapsearch -x -LLL -H ldap://127.0.0.1 -s base -b "" dnsHostName >/dev/null 2>&1; then up=1; break; fi
    sleep 0.5
done
[ -n "$up" ] || { echo "start.sh: samba did not answer on ldap://127.0.0.1:389 (log: $d/log)" >&2; exit 1; }

# Test data over LDAP: unicodePwd is the quoted password in UTF-16LE.
upw="$(printf '"%s"' 'Passw0rd!User' | iconv -f UTF-8 -t UTF-16LE | base64 -w0)"
sed "s|@PWD@|$upw|" "$here/data.ldif" |
    ldapmodify -x -H ldap://127.0.0.1 -D "$adm" -w "$admpw" >/dev/null
ldapdelete -x -H ldap://127.0.0.1 -D "$adm" -w "$admpw" "CN=dave,OU=LexTest,$base"
info

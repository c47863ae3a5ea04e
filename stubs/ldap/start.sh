#!/bin/sh
# Stand-in for the Active Directory domain controller: loads seed.ldif into a fresh
# database and starts Debian's slapd on 127.0.0.1, port LDAP_PORT (default 10389).
# Run it again to start over from the seed.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${LDAP_PORT:-10389}
dir=${TMPDIR:-/tmp}/getgroupmembership-ldap-$port
[ -f "$dir/slapd.pid" ] && kill "$(cat "$dir/slapd.pid")" 2>/dev/null && sleep 1
rm -rf "$dir" && mkdir -p "$dir/db"
cat > "$dir/slapd.conf" <<CONF
include /etc/ldap/schema/core.schema
include $here/ad.schema
pidfile $dir/slapd.pid
modulepath /usr/lib/ldap
moduleload back_mdb
database mdb
suffix "DC=corp,DC=example"
directory $dir/db
CONF
slapadd -q -f "$dir/slapd.conf" -l "$here/seed.ldif"
slapd -f "$dir/slapd.conf" -h "ldap://127.0.0.1:$port/"
echo "directory stand-in listening on 127.0.0.1:$port"

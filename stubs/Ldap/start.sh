#!/bin/sh
# Stand-in for the Active Directory server (LDAP) that 073/046 read: Debian slapd.
# Starts Debian's slapd (apt: slapd) with a private data dir on 127.0.0.1, port $LDAP_PORT (3890),
# suffix dc=fenix,dc=example, loaded with the small directory in directory.ldif. Anonymous read.
# Used by 073 Core / 046 CoreForms (setting DirectoryRoot = LDAP://127.0.0.1:3890/dc=fenix,dc=example).
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
ROOT=$(cd "$HERE/../.." && pwd)
DIR="$ROOT/.data/ldap"
PORT=${LDAP_PORT:-3890}
SLAPD=$(command -v slapd || echo /usr/sbin/slapd)
SLAPADD=$(command -v slapadd || echo /usr/sbin/slapadd)
if [ -f "$DIR/slapd.pid" ] && kill -0 "$(cat "$DIR/slapd.pid")" 2>/dev/null; then
  echo "slapd already running (pid $(cat "$DIR/slapd.pid"))"; exit 0
fi
rm -rf "$DIR"; mkdir -p "$DIR/data"
cat > "$DIR/slapd.conf" <<CONF
include /etc/ldap/schema/core.schema
include /etc/ldap/schema/cosine.schema
include /etc/ldap/schema/inetorgperson.schema
include $HERE/ad.schema
pidfile $DIR/slapd.pid
modulepath /usr/lib/ldap
moduleload back_mdb
database mdb
maxsize 10485760
suffix "dc=fenix,dc=example"
rootdn "cn=admin,dc=fenix,dc=example"
directory $DIR/data
access to * by * read
CONF
"$SLAPADD" -q -f "$DIR/slapd.conf" -l "$HERE/directory.ldif"
"$SLAPD" -f "$DIR/slapd.conf" -h "ldap://127.0.0.1:$PORT/" -u "$(id -un)"
for i in 1 2 3 4 5 6 7 8 9 10; do
  [ -f "$DIR/slapd.pid" ] && break; sleep 0.5
done
echo "slapd on ldap://127.0.0.1:$PORT (pid $(cat "$DIR/slapd.pid"))"

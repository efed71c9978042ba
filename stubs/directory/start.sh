#!/bin/bash
# Starts the stand-in domain controllers: two slapd instances of the domain example.test on
# loopback ports, with the same containers and accounts and the values that each controller saw
# on its own (lastLogon, badPwdCount, logonCount). The configuration partition names both by
# their host:port. Running it again stops them and starts both afresh with the seed data.
# Settings: ADSI_PORT1, ADSI_PORT2 (default 3891, 3892), ADSI_STATE (default /tmp/adsi-standin).
# Prints the settings that point the program and the System.DirectoryServices stand-in here.
set -e
here=$(cd "$(dirname "$0")" && pwd)
state=${ADSI_STATE:-/tmp/adsi-standin}
ports=("${ADSI_PORT1:-3891}" "${ADSI_PORT2:-3892}")
schemas=/etc/ldap/schema

pkill -f "slapd -f $state/" || true
for i in 1 2; do
    for try in $(seq 50); do
        ldapsearch -x -H "ldap://localhost:${ports[$i-1]}" -b "" -s base >/dev/null 2>&1 || break
        sleep 0.2
    done
done
rm -rf "$state"
mkdir -p "$state"

# Debian's msuser.schema gives AD's attributes no matching rules; the stand-in gives each the
# rule of its syntax, so that filters such as (sAMAccountName=x) match.
sed -E "/^#/!{
s/(SYNTAX '1\.3\.6\.1\.4\.1\.1466\.115\.121\.1\.15')/EQUALITY caseIgnoreMatch SUBSTR caseIgnoreSubstringsMatch \1/
s/(SYNTAX '(1\.3\.6\.1\.4\.1\.1466\.115\.121\.1\.27|MSADlargeInteger)')/EQUALITY integerMatch ORDERING integerOrderingMatch \1/
s/(SYNTAX '1\.3\.6\.1\.4\.1\.1466\.115\.121\.1\.12')/EQUALITY distinguishedNameMatch \1/
s/(SYNTAX '1\.3\.6\.1\.4\.1\.1466\.115\.121\.1\.7')/EQUALITY booleanMatch \1/
s/(SYNTAX '1\.3\.6\.1\.4\.1\.1466\.115\.121\.1\.40')/EQUALITY octetStringMatch \1/
}" "$schemas/msuser.schema" > "$state/msuser.schema"

for i in 1 2; do
    dir="$state/dc$i"
    mkdir -p "$dir/domain" "$dir/configuration"
    cat > "$dir/slapd.conf" <<CONF
include $schemas/core.schema
include $schemas/cosine.schema
include $schemas/inetorgperson.schema
include $schemas/nis.schema
include $state/msuser.schema
include $here/adstub.schema
modulepath /usr/lib/ldap
moduleload back_mdb
pidfile $dir/slapd.pid
argsfile $dir/slapd.args
rootDSE $here/rootdse.ldif
# AD hands over every child of a container, however many.
sizelimit unlimited
# Writes without credentials stand for ADSI's bind as the signed-in Windows user.
allow update_anon
database mdb
suffix "CN=Configuration,DC=example,DC=test"
directory $dir/configuration
access to * by * write
database mdb
suffix "DC=example,DC=test"
rootdn "CN=admin,DC=example,DC=test"
rootpw secret
directory $dir/domain
access to attrs=userPassword by anonymous auth by * none
access to * by * write
CONF
    slapadd -q -f "$dir/slapd.conf" -b "DC=example,DC=test" -l "$here/domain.ldif"
    sed "s/@PORT1@/${ports[0]}/; s/@PORT2@/${ports[1]}/" "$here/configuration.ldif" > "$dir/configuration.ldif"
    slapadd -q -f "$dir/slapd.conf" -b "CN=Configuration,DC=example,DC=test" -l "$dir/configuration.ldif"
    slapd -f "$dir/slapd.conf" -h "ldap://localhost:${ports[$i-1]}/"
    for try in $(seq 50); do
        ldapsearch -x -H "ldap://localhost:${ports[$i-1]}" -b "" -s base >/dev/null 2>&1 && break
        sleep 0.2
    done
    ldapmodify -x -H "ldap://localhost:${ports[$i-1]}" -D "CN=admin,DC=example,DC=test" -w secret -f "$here/dc$i.ldif" >/dev/null
done
echo "ADSI_DOMAIN=example.test ADSI_SERVER=localhost:${ports[0]}"

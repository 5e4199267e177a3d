#!/bin/bash
# Sets up a local Kerberos realm for the SQL Server stand-in, as Mono's SqlClient does Integrated
# Security on Linux only through Kerberos: a KDC on localhost:18088 with the service principal
# MSSQLSvc/localhost:14330 and one for the current user, who is then logged in (kinit). Its files
# go to stubs/out/krb5; the callers set KRB5_CONFIG and KRB5CCNAME to them.
set -e
K="$(cd "$(dirname "$0")" && pwd)/out/krb5"
REALM=DRAMEVIA.TEST
mkdir -p "$K"
export KRB5_CONFIG="$K/krb5.conf" KRB5_KDC_PROFILE="$K/kdc.conf" KRB5CCNAME="FILE:$K/ccache"
cat > "$KRB5_CONFIG" <<CONF
[libdefaults]
    default_realm = $REALM
    dns_lookup_kdc = false
    dns_lookup_realm = false
    rdns = false
[realms]
    $REALM = {
        kdc = localhost:18088
    }
[domain_realm]
    localhost = $REALM
CONF
cat > "$KRB5_KDC_PROFILE" <<CONF
[kdcdefaults]
    kdc_ports = 18088
    kdc_tcp_ports = 18088
[realms]
    $REALM = {
        database_name = $K/principal
        key_stash_file = $K/stash
        acl_file = $K/kadm5.acl
    }
[logging]
    kdc = FILE:$K/kdc.log
CONF
if [ ! -f "$K/principal" ]; then
    kdb5_util create -s -r $REALM -P stand-in-master >/dev/null
    kadmin.local -q "addprinc -randkey MSSQLSvc/localhost:14330@$REALM" >/dev/null
    kadmin.local -q "addprinc -pw stand-in-user $(whoami)@$REALM" >/dev/null
fi
if ! pgrep -f "krb5kdc -P $K/kdc.pid" >/dev/null; then
    krb5kdc -P "$K/kdc.pid"
    sleep 1
fi
echo stand-in-user | kinit "$(whoami)@$REALM" >/dev/null

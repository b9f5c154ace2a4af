#!/bin/bash
# Stands in for Windows logins (Integrated Security=True): a throwaway MIT Kerberos realm
# with the SQL Server service principals MSSQLSvc/localhost and MSSQLSvc/<this machine's name>
# (frmBackandRestore connects by the name sysservers gives) and a user whose ticket is cached.
# Usage: realm.sh DIR [PORT]   -- sets up (once) and starts the KDC, does kinit, and prints the
# export lines for KRB5_CONFIG, KRB5_KDC_PROFILE and KRB5CCNAME (eval them).
set -e
dir=${1:?usage: realm.sh DIR [PORT]}; port=${2:-18888}; realm=STUB.LOCAL; user=$(id -un)
mkdir -p "$dir"; dir=$(cd "$dir" && pwd)
export KRB5_CONFIG=$dir/krb5.conf KRB5_KDC_PROFILE=$dir/kdc.conf KRB5CCNAME=FILE:$dir/ccache
if [ ! -f "$dir/principal" ]; then
  cat > "$KRB5_CONFIG" <<END
[libdefaults]
  default_realm = $realm
  rdns = false
  dns_canonicalize_hostname = false
  dns_lookup_kdc = false
  dns_lookup_realm = false
[realms]
  $realm = {
    kdc = 127.0.0.1:$port
  }
END
  cat > "$KRB5_KDC_PROFILE" <<END
[kdcdefaults]
  kdc_listen = 127.0.0.1:$port
  kdc_tcp_listen = 127.0.0.1:$port
[realms]
  $realm = {
    database_name = $dir/principal
    key_stash_file = $dir/stash
    acl_file = $dir/kadm5.acl
  }
[logging]
  kdc = FILE:$dir/kdc.log
END
  touch "$dir/kadm5.acl"
  kdb5_util create -s -r $realm -P "$(head -c 12 /dev/urandom | base64)" >/dev/null
  for q in "addprinc -randkey MSSQLSvc/localhost" "addprinc -randkey $user" "ktadd -k $dir/user.keytab $user"; do
    kadmin.local -q "$q" >/dev/null 2>&1
  done
fi
kadmin.local -q "addprinc -randkey MSSQLSvc/$(hostname)" >/dev/null 2>&1 || true
if ! { [ -f "$dir/kdc.pid" ] && kill -0 "$(cat "$dir/kdc.pid")" 2>/dev/null; }; then
  krb5kdc -P "$dir/kdc.pid"
fi
klist -s 2>/dev/null || kinit -k -t "$dir/user.keytab" "$user"
echo "export KRB5_CONFIG='$KRB5_CONFIG' KRB5_KDC_PROFILE='$KRB5_KDC_PROFILE' KRB5CCNAME='$KRB5CCNAME'"

#!/bin/bash
# Stand-ins for the Windows sign-in and SQL Server: a Kerberos KDC of a realm of its own (MIT Kerberos),
# with its config, database and ticket in a temporary folder, and stubs/SqlServer on 127.0.0.1:1433.
# Signs in, runs the command it is given, then stops both.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
tmp=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$tmp"' EXIT
export KRB5_CONFIG=$tmp/krb5.conf KRB5_KDC_PROFILE=$tmp/kdc.conf KRB5CCNAME=FILE:$tmp/ticket
printf '[libdefaults]\ndefault_realm = STUB\n[realms]\nSTUB = {\nkdc = 127.0.0.1:8888\n}\n' >"$KRB5_CONFIG"
printf '[realms]\nSTUB = {\ndatabase_name = %s/db\nkey_stash_file = %s/stash\nkdc_ports = 8888\nkdc_tcp_ports = 8888\n}\n' "$tmp" "$tmp" >"$KRB5_KDC_PROFILE"
kdb5_util create -s -r STUB -P stub >/dev/null
for name in "$(id -un)" MSSQLSvc/localhost; do kadmin.local -q "addprinc -randkey $name" >/dev/null 2>&1; done
kadmin.local -q "ktadd -k $tmp/keytab $(id -un)" >/dev/null
krb5kdc -n &
until kinit -k -t "$tmp/keytab" "$(id -un)" 2>/dev/null; do sleep 1; done
dotnet build -v q "$stubs" -o "$tmp/sql"
dotnet "$tmp/sql/SqlServer.dll" "$stubs/Northwind.sql" &
until (: </dev/tcp/127.0.0.1/1433) 2>/dev/null; do sleep 1; done
"$@"

#!/usr/bin/env bash
# The directory host: a real Samba Active Directory domain controller (Debian's samba), not a stand-in.
# Provisions the domain example.test into a folder of its own (ADPE_DC_DIR, default /tmp/adpe-dc), opens
# anonymous read access and the anonymous reset of pwdLastSet, adds sample accounts, and starts Samba's
# LDAP service alone on 127.0.0.1:389. Safe to run twice: it does nothing while the service answers.
set -eu
dir=${ADPE_DC_DIR:-/tmp/adpe-dc}
answers() { (exec 3<>/dev/tcp/127.0.0.1/389) 2>/dev/null; }
answers && exit 0

if [ ! -f "$dir/private/sam.ldb" ]; then
    rm -rf "$dir"
    samba-tool domain provision --targetdir="$dir" --realm=EXAMPLE.TEST --domain=EXAMPLE --server-role=dc \
        --dns-backend=NONE --adminpass='Sample!Admin1' >"$dir.log" 2>&1 || { cat "$dir.log" >&2; exit 1; }
    H=(-H "$dir/private/sam.ldb")
    base=DC=example,DC=test
    samba-tool forest directory_service dsheuristics 0000002 "${H[@]}" >/dev/null
    # Anonymous read and write, and the Unexpire-Password right that writing pwdLastSet = -1 needs.
    for ace in '(A;CI;RPWPLCLORC;;;AN)' '(OA;;CR;ccc2dc7d-a6ad-4a7a-8846-c04e3cc53501;;AN)'; do
        samba-tool dsacl set --objectdn=$base --sddl="$ace" "${H[@]}" >/dev/null
    done
    for ou in OU=Sales OU=East,OU=Sales OU=Staff; do samba-tool ou create "$ou,$base" "${H[@]}" >/dev/null; done
    user() { samba-tool user create "$@" "${H[@]}" >/dev/null; }
    user jdoe 'Sample!Pass1' --given-name=John --initials=Q --surname=Doe --description='Sales lead, "East"' --userou=OU=East,OU=Sales
    user asmith 'Sample!Pass1' --given-name=Ann --surname=Smith --userou=OU=Staff --must-change-at-next-login
    user bgray 'Sample!Pass1' --given-name=Bob --surname=Gray
    user cgreen 'Sample!Pass1' --given-name=Carl --surname=Green --must-change-at-next-login
    user ptemp 'Sample!Pass1' --given-name=Pat --surname='(Temp*)' --userou=OU=Sales
    user pother 'Sample!Pass1' --given-name=Pat --surname='(Temp) Other' --userou=OU=Sales
    ldbmodify "${H[@]}" >/dev/null <<LDIF
dn: CN=Carl Green,CN=Users,$base
changetype: modify
replace: accountExpires
accountExpires: 0

dn: CN=Pat (Temp*),OU=Sales,$base
changetype: modify
replace: pwdLastSet
pwdLastSet: 0
LDIF
fi

setsid samba -s "$dir/etc/smb.conf" -i -M single --option="server services = ldap" --option="interfaces = lo" \
    --option="bind interfaces only = yes" </dev/null >"$dir/samba.log" 2>&1 &
for _ in $(seq 60); do answers && exit 0; sleep 1; done
echo "Samba's LDAP service did not answer on 127.0.0.1:389; see $dir/samba.log" >&2
exit 1

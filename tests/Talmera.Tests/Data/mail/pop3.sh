#!/usr/bin/env bash
# Starts Debian's dovecot (package dovecot-pop3d) as the POP3 server of the Apicrypt mailbox: 127.0.0.1:110 only,
# one passwd-file user, everything (config, sockets, log, maildir) under <folder>; seeds the mailbox with the
# messages given. Runs in the foreground: stop it with kill on its pid (or `kill $(cat <folder>/run/master.pid)`).
# Usage: pop3.sh <folder> <user> <password> [message.eml ...]    (needs root, for port 110)
set -euo pipefail
dir=$(realpath -m "$1"); user=$2; pass=$3; shift 3
mkdir -p "$dir/run" "$dir/mail/$user/Maildir/new" "$dir/mail/$user/Maildir/cur" "$dir/mail/$user/Maildir/tmp"
cat > "$dir/dovecot.conf" <<EOF
protocols = pop3
listen = 127.0.0.1
base_dir = $dir/run
state_dir = $dir/run
log_path = $dir/dovecot.log
ssl = no
disable_plaintext_auth = no
auth_mechanisms = plain
mail_location = maildir:$dir/mail/%u/Maildir
pop3_uidl_format = %f
passdb {
  driver = passwd-file
  args = scheme=PLAIN $dir/passwd
}
userdb {
  driver = static
  args = uid=nobody gid=nogroup home=$dir/mail/%u
}
EOF
printf '%s:{PLAIN}%s\n' "$user" "$pass" > "$dir/passwd"
i=0
for m in "$@"; do i=$((i + 1)); cp "$m" "$dir/mail/$user/Maildir/new/$i.$(basename "$m")"; done
chown -R nobody:nogroup "$dir/mail"
exec dovecot -F -c "$dir/dovecot.conf"

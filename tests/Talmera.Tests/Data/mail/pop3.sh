#!/usr/bin/env bash
# Starts Debian's dovecot (package dovecot-pop3d) as the POP3 server of the Apicrypt mailbox: POP3 over TLS on
# 127.0.0.1:995 only (no plain listener on 110), one passwd-file user, everything (config, sockets, log, maildir)
# under <folder>; seeds the mailbox with the messages given. Its certificate, for IP 127.0.0.1, is signed by a throw-away
# test authority, <folder>/ca.crt, which the client must trust. Runs in the foreground: stop it with kill on its pid
# (or `kill $(cat <folder>/run/master.pid)`).
# Usage: pop3.sh <folder> <user> <password> [message.eml ...]    (needs root, for port 995)
set -euo pipefail
dir=$(realpath -m "$1"); user=$2; pass=$3; shift 3
mkdir -p "$dir/run" "$dir/mail/$user/Maildir/new" "$dir/mail/$user/Maildir/cur" "$dir/mail/$user/Maildir/tmp"
openssl req -x509 -newkey rsa:2048 -nodes -days 2 -subj "/CN=Talmera POP3 test CA" -keyout "$dir/ca.key" -out "$dir/ca.crt" 2>/dev/null
openssl req -newkey rsa:2048 -nodes -subj "/CN=127.0.0.1" -keyout "$dir/server.key" 2>/dev/null |
  openssl x509 -req -CA "$dir/ca.crt" -CAkey "$dir/ca.key" -days 2 -extfile <(echo subjectAltName=IP:127.0.0.1) -out "$dir/server.crt" 2>/dev/null
cat > "$dir/dovecot.conf" <<EOF
protocols = pop3
listen = 127.0.0.1
base_dir = $dir/run
state_dir = $dir/run
log_path = $dir/dovecot.log
ssl = required
ssl_cert = <$dir/server.crt
ssl_key = <$dir/server.key
service pop3-login {
  inet_listener pop3 {
    port = 0
  }
}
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

#!/bin/sh
# Starts Debian's dovecot as a POP3 server on 127.0.0.1, all its files in one folder, as root.
# Accounts (user = password): eco with 3 messages, vacia with none, veinte with 20, llena with 21.
# Usage: sh pop3-server.sh FOLDER PORT     Stop: doveadm -c FOLDER/dovecot.conf stop
set -e
dir=$(mkdir -p "$1" && cd "$1" && pwd); port=$2
cat > "$dir/dovecot.conf" <<CONF
protocols = pop3
listen = 127.0.0.1
base_dir = $dir/run
log_path = $dir/dovecot.log
ssl = no
disable_plaintext_auth = no
auth_failure_delay = 0
first_valid_uid = 1
mail_location = maildir:~/Maildir
service pop3-login {
  inet_listener pop3 {
    port = $port
  }
}
passdb {
  driver = passwd-file
  args = $dir/users
}
userdb {
  driver = static
  args = uid=dovecot gid=dovecot home=$dir/%u
}
CONF
: > "$dir/users"
for cuenta in eco:3 vacia:0 veinte:20 llena:21; do
  user=${cuenta%:*}; n=${cuenta#*:}
  echo "$user:{PLAIN}$user" >> "$dir/users"
  mkdir -p "$dir/$user/Maildir/new" "$dir/$user/Maildir/cur" "$dir/$user/Maildir/tmp"
  i=1
  while [ "$i" -le "$n" ]; do
    printf 'From: Remitente %s <remitente%s@example.com>\r\nTo: %s@localhost\r\nSubject: Asunto %s\r\nDate: Mon, 14 Dec 2026 10:%02d:00 +0000\r\n\r\nMensaje %s\r\n' \
      "$i" "$i" "$user" "$i" "$i" "$i" > "$dir/$user/Maildir/new/$((1000000000 + i)).M$i.eco"
    i=$((i + 1))
  done
  chown -R dovecot:dovecot "$dir/$user"
done
dovecot -c "$dir/dovecot.conf"

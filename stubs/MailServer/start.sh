#!/usr/bin/env bash
# Starts the mail server on this machine for the e-mail module (016) and its tests: Debian's dovecot
# (POP3 on 127.0.0.1:1110) and aiosmtpd (SMTP on 127.0.0.1:2525, smtpd.py), sharing the Maildirs under
# $MAILSERVER_ROOT (default /tmp/brilavik-mail). Users (name:{PLAIN}password): brilavik, admin.
# Installs the two packages when missing; does nothing for a port already listening.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
root="${MAILSERVER_ROOT:-/tmp/brilavik-mail}"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
need=""
command -v dovecot >/dev/null || need="$need dovecot-pop3d"
/usr/bin/python3 -c "import aiosmtpd" 2>/dev/null || need="$need python3-aiosmtpd"
if [ -n "$need" ]; then
  apt-get update -q >/dev/null
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q $need >/dev/null
fi
mkdir -p "$root/mail" "$root/run"
chown mail:mail "$root/mail"
printf 'brilavik:{PLAIN}brilavik\nadmin:{PLAIN}admin\n' > "$root/users"
if ! listening 1110; then
  cat > "$root/dovecot.conf" <<CONF
protocols = pop3
listen = 127.0.0.1
base_dir = $root/run
state_dir = $root/run
log_path = $root/dovecot.log
ssl = no
disable_plaintext_auth = no
first_valid_uid = 1
mail_location = maildir:$root/mail/%u/Maildir
pop3_uidl_format = %08Xu%08Xv
passdb {
  driver = passwd-file
  args = $root/users
}
userdb {
  driver = static
  args = uid=mail gid=mail home=$root/mail/%u
}
service pop3-login {
  chroot =
  inet_listener pop3 {
    port = 1110
  }
}
service anvil {
  chroot =
}
CONF
  dovecot -c "$root/dovecot.conf"
fi
if ! listening 2525; then
  setsid nohup setpriv --reuid=mail --regid=mail --init-groups /usr/bin/python3 "$here/smtpd.py" "$root" > "$root/smtpd.log" 2>&1 &
  echo $! > "$root/smtpd.pid"
fi
for i in $(seq 50); do listening 1110 && listening 2525 && exit 0; sleep 0.2; done
echo "mail server did not start (see $root)" >&2; exit 1

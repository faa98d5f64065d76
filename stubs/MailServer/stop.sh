#!/usr/bin/env bash
# Stops the mail server that start.sh started.
root="${MAILSERVER_ROOT:-/tmp/brilavik-mail}"
[ -f "$root/dovecot.conf" ] && dovecot -c "$root/dovecot.conf" stop 2>/dev/null
[ -f "$root/smtpd.pid" ] && kill "$(cat "$root/smtpd.pid")" 2>/dev/null && rm -f "$root/smtpd.pid"
exit 0

# The mail server on this machine for the e-mail module (stubs/MailServer): Debian's aiosmtpd takes mail
# over SMTP on 127.0.0.1:2525 (AUTH PLAIN/LOGIN against the users file, optional) and delivers each
# recipient's copy into <root>/<local part>/Maildir, which dovecot serves over POP3.
import mailbox, os, sys, time
from aiosmtpd.controller import Controller
from aiosmtpd.smtp import AuthResult

root = sys.argv[1]
users = dict(line.strip().split(':{PLAIN}', 1) for line in open(os.path.join(root, 'users')) if ':{PLAIN}' in line)


class Deliver:
    async def handle_DATA(self, server, session, envelope):
        for rcpt in envelope.rcpt_tos:
            user = os.path.join(root, 'mail', rcpt.split('@')[0].lower())
            os.makedirs(user, exist_ok=True)
            mailbox.Maildir(os.path.join(user, 'Maildir')).add(envelope.original_content)
        return '250 OK'


def authenticate(server, session, envelope, mechanism, auth_data):
    ok = users.get(auth_data.login.decode()) == auth_data.password.decode()
    return AuthResult(success=ok, handled=ok)


Controller(Deliver(), hostname='127.0.0.1', port=2525, authenticator=authenticate,
           auth_require_tls=False).start()
while True:
    time.sleep(3600)

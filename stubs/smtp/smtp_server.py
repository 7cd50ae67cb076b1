#!/usr/bin/python3
# Stand-in for the mail server that 001's e-mail job (SahkopostiLomake, AppUtilities.lahetaSahkoposti)
# sends through. It is Debian's aiosmtpd (python3-aiosmtpd) with the three things that job needs:
# STARTTLS on the given port (the program always asks for TLS), a login that accepts the user and
# password it is given, and delivery of every message into a maildir.
# Usage: smtp_server.py HOST PORT CERT.pem KEY.pem MAILDIR
import ssl
import sys
import time

from aiosmtpd.controller import Controller
from aiosmtpd.handlers import Mailbox
from aiosmtpd.smtp import AuthResult


def hyvaksy(server, session, envelope, mechanism, auth_data):
    return AuthResult(success=True)


def main():
    host, port, cert, key, maildir = sys.argv[1:6]
    tls = ssl.create_default_context(ssl.Purpose.CLIENT_AUTH)
    tls.load_cert_chain(cert, key)
    # Mono's TLS offers only older signature algorithms, which OpenSSL's default level refuses.
    tls.set_ciphers("DEFAULT@SECLEVEL=0")
    controller = Controller(Mailbox(maildir), hostname=host, port=int(port), tls_context=tls,
                            require_starttls=True, authenticator=hyvaksy, auth_require_tls=True)
    controller.start()
    try:
        while True:
            time.sleep(3600)
    finally:
        controller.stop()


if __name__ == "__main__":
    main()

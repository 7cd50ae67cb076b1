#!/usr/bin/python3
# Stand-in for the update server of AutoUpdate.exe (002_part): an FTP server on this machine that
# serves one folder read-only, built on Debian's python3-pyftpdlib. It lets in whatever user and
# password arrive and logs neither.
# It listens on 127.0.0.1:21, the port the updater uses (binding it needs root).
# Usage: /usr/bin/python3 stubs/ftp_update_server.py <folder> [bytes per second]
# With a rate, downloads go no faster than that, as over a slow line.
import logging
import os
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler, ThrottledDTPHandler
from pyftpdlib.servers import FTPServer

folder = os.path.abspath(sys.argv[1])


class AnyLogin(DummyAuthorizer):
    def validate_authentication(self, username, password, handler):
        pass

    def get_home_dir(self, username):
        return folder

    def get_perms(self, username):
        return "elr"

    def has_perm(self, username, perm, path=None):
        return perm in "elr"

    def get_msg_login(self, username):
        return "Login successful."

    def get_msg_quit(self, username):
        return "Goodbye."


# A handler of its own keeps pyftpdlib from logging the sessions (and so the login) to stderr.
logging.getLogger("pyftpdlib").addHandler(logging.NullHandler())
FTPHandler.authorizer = AnyLogin()
if len(sys.argv) > 2:
    ThrottledDTPHandler.write_limit = int(sys.argv[2])
    FTPHandler.dtp_handler = ThrottledDTPHandler
server = FTPServer(("127.0.0.1", 21), FTPHandler)
print("Serving %s on ftp://127.0.0.1:21" % folder, flush=True)
server.serve_forever()

#!/usr/bin/python3
"""Stand-in for the update server, which can't be had here: Debian's python3-pyftpdlib on 127.0.0.1
port 21, read-only for the user update_user, serving the folder named on the command line. Whoever runs
it writes download/winversion/version.txt there. It points updates.example at 127.0.0.1 in /etc/hosts
when that line is missing."""
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

HOST_LINE = "127.0.0.1 updates.example\n"

if __name__ == "__main__":
    with open("/etc/hosts", "r+") as hosts:
        if HOST_LINE not in hosts.readlines():
            hosts.write(HOST_LINE)
    authorizer = DummyAuthorizer()
    authorizer.add_user("update_user", "YOUR_FTP_PASSWORD", sys.argv[1], perm="elr")
    FTPHandler.authorizer = authorizer
    FTPServer(("127.0.0.1", 21), FTPHandler).serve_forever()

# Stand-in for the unit's FTP server (XC05 "User files", FTPComm): Debian's python3-pyftpdlib on
# 127.0.0.1, one user with write rights in <folder> (which holds files/). SIZE is answered in ASCII
# mode too: Mono's FtpWebRequest sends SIZE before any TYPE I, which pyftpdlib alone refuses.
#   python3 ftp.py <port> <folder> <user> <password>
import sys
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


class Handler(FTPHandler):
    def ftp_SIZE(self, path):
        mode, self._current_type = self._current_type, 'i'
        try:
            return FTPHandler.ftp_SIZE(self, path)
        finally:
            self._current_type = mode


port, folder, user, password = sys.argv[1:5]
Handler.authorizer = DummyAuthorizer()
Handler.authorizer.add_user(user, password, folder, perm='elradfmwMT')
FTPServer(('127.0.0.1', int(port)), Handler).serve_forever()

#!/usr/bin/python3
"""Stand-in for the licence server, which can't be had here: an HTTP server on 127.0.0.1 port 80 that
always refuses. Both pages the code reads answer "Invalid serial key."; any other path is 404.
It points www.licensing.example at 127.0.0.1 in /etc/hosts when that line is missing."""
import http.server
import urllib.parse

HOST_LINE = "127.0.0.1 www.licensing.example\n"
PAGES = ("/register/registerapplication.php", "/register/validateserialkey.php")


class RefusingHandler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        if urllib.parse.urlsplit(self.path).path not in PAGES:
            self.send_error(404)
            return
        body = b"Invalid serial key."
        self.send_response(200)
        self.send_header("Content-Type", "text/plain")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


if __name__ == "__main__":
    with open("/etc/hosts", "r+") as hosts:
        if HOST_LINE not in hosts.readlines():
            hosts.write(HOST_LINE)
    http.server.HTTPServer(("127.0.0.1", 80), RefusingHandler).serve_forever()

#!/usr/bin/env python3
"""Stand-in for the web servers connect-check.example, update.example and ip-lookup.example.

The programs keep their URLs and reach this one local server through the setting
http_proxy=http://127.0.0.1:PORT, so each request line holds an absolute URL and the answer
goes by host and path: ip-lookup.example/getip.php answers the caller's address as this
server sees it; any other page is the file stubs/HOST/PATH beside this script.
Usage: server.py PORT
"""
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit

HERE = os.path.dirname(os.path.abspath(__file__))


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        url = urlsplit(self.path)
        host = url.hostname or (self.headers.get("Host") or "").split(":")[0]
        if (host, url.path) == ("ip-lookup.example", "/getip.php"):
            return self.answer(200, self.client_address[0].encode())
        page = os.path.normpath(os.path.join(HERE, host, url.path.lstrip("/")))
        if not host or not page.startswith(HERE + os.sep) or not os.path.isfile(page):
            return self.answer(404, b"not found")
        with open(page, "rb") as f:
            self.answer(200, f.read())

    def answer(self, status, body):
        self.send_response(status)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


if __name__ == "__main__":
    ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), Handler).serve_forever()

#!/usr/bin/env python3
"""Stand-in for the maker's web site (the start menu's version check, copyright.txt and info page).

Serves the files of a folder on 127.0.0.1: a request for http://<host>/<path> (as a proxy is asked,
with the whole URL as its path) or for /<path> answers the file <root>/<path>, else 404.
Start: python3 stubs/site.py ROOT [PORT]; it prints the port it listens on, then serves until ended.
"""
import http.server
import os
import sys
import urllib.parse


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        path = urllib.parse.urlsplit(self.path).path
        file = os.path.normpath(os.path.join(self.server.root, path.lstrip("/")))
        if not file.startswith(self.server.root) or not os.path.isfile(file):
            self.send_error(404)
            return
        with open(file, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, fmt, *args):
        pass


def main():
    server = http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[2]) if len(sys.argv) > 2 else 0), Handler)
    server.root = os.path.abspath(sys.argv[1])
    print(server.server_address[1], flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()

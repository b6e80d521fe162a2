#!/usr/bin/python3
"""Stand-in for CyviVan's update server (the host named in CheckForUpdates in src/Module1.vb).

CheckForUpdates downloads "body.php" from that host with My.Computer.Network.DownloadFile and
compares characters 6 to 10 of its first line with Application.ProductVersion. This server is
started on 127.0.0.1 and reached as the program's HTTP proxy (http_proxy=http://127.0.0.1:PORT,
which Mono's web client honours), so it answers for ANY host: a GET of a path ending in
/body.php returns the version file (read anew on every request), anything else 404.

    python3 stubs/updateserver.py [--port 8642] [--file stubs/body.php]
"""
import argparse
import os
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit


class Handler(BaseHTTPRequestHandler):
    def do_GET(self):
        # Through a proxy the request line holds the absolute URL, e.g. http://host/body.php.
        path = urlsplit(self.path).path
        if not path.endswith("/body.php"):
            self.send_error(404)
            return
        with open(self.server.version_file, "rb") as f:
            body = f.read()
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)


def main():
    here = os.path.dirname(os.path.abspath(__file__))
    p = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    p.add_argument("--port", type=int, default=8642)
    p.add_argument("--file", default=os.path.join(here, "body.php"))
    a = p.parse_args()
    server = ThreadingHTTPServer(("127.0.0.1", a.port), Handler)
    server.version_file = os.path.abspath(a.file)
    print("update server on 127.0.0.1:%d serving %s" % (a.port, server.version_file), flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()

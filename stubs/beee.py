#!/usr/bin/env python3
"""Stand-in for the Beee, a LAN temperature and humidity device, whose top page the BeeeTop driver
reads: serves that page on 127.0.0.1 with one line per sensor it is given,
  温湿度センサ<N> > 温度：<t>[℃] 湿度：<h>[%] 露点温度：<d>[℃]
Start: python3 stubs/beee.py PORT T/H [T/H ...]   (PORT 0 takes a free one; it prints the port)
"""
import http.server
import math
import sys


def dew_point(t, h):
    # Magnus formula
    g = math.log(max(h, 0.1) / 100) + 17.62 * t / (243.12 + t)
    return 243.12 * g / (17.62 - g)


class Handler(http.server.BaseHTTPRequestHandler):
    def do_GET(self):
        lines = ["<html><head><title>Beee</title></head><body><pre>"]
        for n, (t, h) in enumerate(self.server.sensors, 1):
            lines.append(f"温湿度センサ{n} > 温度：{t:.1f}[℃] 湿度：{h:.1f}[%] 露点温度：{dew_point(t, h):.1f}[℃]")
        lines.append("</pre></body></html>")
        body = "\n".join(lines).encode("utf-8")
        self.send_response(200)
        self.send_header("Content-Type", "text/html; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, fmt, *args):
        pass


def main():
    server = http.server.ThreadingHTTPServer(("127.0.0.1", int(sys.argv[1])), Handler)
    server.sensors = [tuple(float(v) for v in s.split("/")) for s in sys.argv[2:]]
    print(server.server_address[1], flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()

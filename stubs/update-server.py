#!/usr/bin/env python3
"""Stand-in for the program's update server (not part of the project).

Serves update.txt, the file shadow_2005's Help > "Check for Updates" (chk_web_update) reads:
a first line cs_as_uf_39972, then key/value line pairs: ac_if (news id), ac_vn (latest
version) and one ac_px per line of news text. The values come from a data file of key=value
lines (default: update-info.txt beside this script; keys news, version, text, text may repeat)
and from the arguments, which override it. The program keeps its own URL: run it with
http_proxy=http://127.0.0.1:PORT so its request comes here as a proxy request, and any
request whose path ends in /update.txt is answered.

Usage: update-server.py [--port 8645] [--data FILE] [--news ID] [--version V] [--text LINE]...
"""
import argparse
import os
from http.server import BaseHTTPRequestHandler, HTTPServer


def read_data(path):
    info = {"news": "", "version": "", "text": []}
    with open(path, encoding="utf-8") as f:
        for line in f:
            key, sep, value = line.rstrip("\r\n").partition("=")
            if not sep or key.strip().startswith("#"):
                continue
            key = key.strip()
            if key == "text":
                info["text"].append(value)
            elif key in info:
                info[key] = value
    return info


def build(info):
    lines = ["cs_as_uf_39972", "ac_if", info["news"], "ac_vn", info["version"]]
    for text in info["text"]:
        lines += ["ac_px", text]
    return ("\r\n".join(lines) + "\r\n").encode("utf-8")


def main():
    here = os.path.dirname(os.path.abspath(__file__))
    ap = argparse.ArgumentParser(description="local update server for shadow_2005")
    ap.add_argument("--port", type=int, default=8645)
    ap.add_argument("--data", default=os.path.join(here, "update-info.txt"))
    ap.add_argument("--news")
    ap.add_argument("--version")
    ap.add_argument("--text", action="append")
    args = ap.parse_args()
    info = read_data(args.data)
    for key in ("news", "version", "text"):
        if getattr(args, key) is not None:
            info[key] = getattr(args, key)
    body = build(info)

    class Handler(BaseHTTPRequestHandler):
        def do_GET(self):
            # a proxy request carries the whole URL, a direct one only the path
            path = self.path.split("?", 1)[0]
            if path.endswith("/update.txt"):
                self.send_response(200)
                self.send_header("Content-Type", "text/plain")
                self.send_header("Content-Length", str(len(body)))
                self.end_headers()
                self.wfile.write(body)
            else:
                self.send_error(404)

    HTTPServer(("127.0.0.1", args.port), Handler).serve_forever()


if __name__ == "__main__":
    main()

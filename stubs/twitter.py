#!/usr/bin/env python3
"""Stand-in for the Twitter service (OAuth 1.0a and the 1.1 statuses API), on 127.0.0.1.

Start: python3 stubs/twitter.py PORT --consumer KEY:SECRET:APP [--consumer ...] --user SCREEN:NAME:ID
[--store FILE] (PORT 0 takes a free one; it prints the port). With --store, the posts are kept in
FILE (a JSON list, read at start and written after each post). Every request's HMAC-SHA1 signature is checked with
the consumer's secret and the secret of the token it carries (401 when it fails or the token is
unknown); oauth/access_token, with the request token's secret. It answers requests made to it directly or
through it as a proxy (the whole URL as the path). It prints each authorize page's address. Its JSON is UTF-8,
non-ASCII text unescaped, as the service's is.
"""
import argparse
import base64
import hashlib
import hmac
import http.server
import itertools
import json
import os
import random
import secrets
import sys
import threading
import time
import urllib.parse


def enc(s):
    return urllib.parse.quote(s, safe="-._~")


class Service:
    def __init__(self, consumers, user, store):
        self.consumers = consumers          # key -> (secret, app name)
        self.user = user                    # screen_name, name, id
        self.request_tokens = {}            # token -> (secret, pin)
        self.access_tokens = {}             # token -> secret
        self.store = store
        self.posts = []
        if store and os.path.exists(store):
            with open(store, encoding="utf-8") as f:
                self.posts = json.load(f)
        self.ids = itertools.count(max([p["id"] for p in self.posts], default=999) + 1)
        self.lock = threading.Lock()


class Handler(http.server.BaseHTTPRequestHandler):
    def reply(self, code, body, kind="application/json; charset=utf-8"):
        data = body.encode("utf-8") if isinstance(body, str) else body
        self.send_response(code)
        self.send_header("Content-Type", kind)
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def parts(self):
        """The URL that was signed (scheme, host, path) and its query."""
        url = urllib.parse.urlsplit(self.path)
        if url.scheme:
            return f"{url.scheme}://{url.netloc}{url.path}", url.path, url.query
        return f"http://{self.headers['Host']}{url.path}", url.path, url.query

    def authorized(self, base_url, params, token_secrets):
        header = self.headers.get("Authorization", "")
        if not header.startswith("OAuth "):
            return None
        oauth = {}
        for item in header[6:].split(","):
            k, _, v = item.strip().partition("=")
            oauth[k] = urllib.parse.unquote(v.strip('"'))
        consumer = self.server.service.consumers.get(oauth.get("oauth_consumer_key"))
        if consumer is None or "oauth_signature" not in oauth:
            return None
        signed = {k: v for k, v in oauth.items() if k != "oauth_signature"}
        pairs = sorted((enc(k), enc(v)) for k, v in list(signed.items()) + params if v != "")
        base = "&".join([self.command, enc(base_url), enc("&".join(f"{k}={v}" for k, v in pairs))])
        for token_secret in token_secrets(oauth.get("oauth_token", "")):
            key = f"{enc(consumer[0])}&{enc(token_secret)}".encode("ascii")
            digest = base64.b64encode(hmac.new(key, base.encode("ascii"), hashlib.sha1).digest()).decode()
            if hmac.compare_digest(digest, oauth["oauth_signature"]):
                return oauth, consumer
        return None

    def handle_any(self, body_params):
        service = self.server.service
        base_url, path, query = self.parts()
        query_params = urllib.parse.parse_qsl(query, keep_blank_values=True)
        params = query_params + body_params
        q = dict(params)
        if path.endswith("/oauth/authorize"):
            entry = service.request_tokens.get(q.get("oauth_token"))
            if entry is None:
                return self.reply(404, "unknown request token", "text/plain")
            page = f"<html><body><p>PIN</p><code id=\"oauth_pin\">{entry[1]}</code></body></html>"
            return self.reply(200, page, "text/html")
        if path.endswith("/oauth/request_token"):
            ok = self.authorized(base_url, params, lambda token: [""] if token == "" else [])
            if ok is None:
                return self.reply(401, "bad signature", "text/plain")
            token, secret, pin = secrets.token_hex(16), secrets.token_hex(16), f"{random.randrange(10**7):07d}"
            with service.lock:
                service.request_tokens[token] = (secret, pin)
            print(f"authorize page: http://{self.headers['Host']}/oauth/authorize?oauth_token={token}", file=sys.stderr, flush=True)
            return self.reply(200, f"oauth_token={token}&oauth_token_secret={secret}&oauth_callback_confirmed=true", "text/plain")
        if path.endswith("/oauth/access_token"):
            def request_secret(token):
                entry = service.request_tokens.get(token)
                return [entry[0]] if entry else []
            ok = self.authorized(base_url, params, request_secret)
            if ok is None or service.request_tokens[ok[0]["oauth_token"]][1] != q.get("oauth_verifier"):
                return self.reply(401, "bad signature or PIN", "text/plain")
            token, secret = f"{service.user[2]}-{secrets.token_hex(12)}", secrets.token_hex(16)
            with service.lock:
                del service.request_tokens[ok[0]["oauth_token"]]
                service.access_tokens[token] = secret
            return self.reply(200, f"oauth_token={token}&oauth_token_secret={secret}&user_id={service.user[2]}&screen_name={service.user[0]}", "text/plain")
        ok = self.authorized(base_url, params, lambda token: [service.access_tokens[token]] if token in service.access_tokens else [])
        if ok is None:
            return self.reply(401, json.dumps({"errors": [{"code": 32, "message": "Could not authenticate you."}]}))
        if path.endswith("/1.1/statuses/update.json") and self.command == "POST":
            post = {
                "id": next(service.ids),
                "created_at": time.strftime("%a %b %d %H:%M:%S +0000 %Y", time.gmtime()),
                "source": ok[1][1],
                "user": {"id": int(service.user[2]), "screen_name": service.user[0], "name": service.user[1]},
                "text": q.get("status", ""),
            }
            with service.lock:
                service.posts.append(post)
                if service.store:
                    with open(service.store, "w", encoding="utf-8") as f:
                        json.dump(service.posts, f)
            return self.reply(200, json.dumps(post, ensure_ascii=False))
        count = int(q.get("count", "20"))
        if path.endswith("/1.1/statuses/home_timeline.json"):
            return self.reply(200, json.dumps(service.posts[::-1][:count], ensure_ascii=False))
        if path.endswith("/1.1/statuses/user_timeline.json"):
            mine = [p for p in service.posts if p["user"]["screen_name"] == q.get("screen_name")]
            return self.reply(200, json.dumps(mine[::-1][:count], ensure_ascii=False))
        return self.reply(404, json.dumps({"errors": [{"code": 34, "message": "Sorry, that page does not exist"}]}))

    def do_GET(self):
        self.handle_any([])

    def do_POST(self):
        body = self.rfile.read(int(self.headers.get("Content-Length", "0"))).decode("utf-8")
        form = self.headers.get("Content-Type", "").startswith("application/x-www-form-urlencoded")
        self.handle_any(urllib.parse.parse_qsl(body, keep_blank_values=True) if form else [])

    def log_message(self, fmt, *args):
        pass


def main():
    parser = argparse.ArgumentParser()
    parser.add_argument("port", type=int)
    parser.add_argument("--consumer", action="append", required=True, help="KEY:SECRET:APP")
    parser.add_argument("--user", required=True, help="SCREEN_NAME:NAME:ID")
    parser.add_argument("--store")
    args = parser.parse_args()
    consumers = {}
    for c in args.consumer:
        key, secret, app = c.split(":", 2)
        consumers[key] = (secret, app)
    server = http.server.ThreadingHTTPServer(("127.0.0.1", args.port), Handler)
    server.service = Service(consumers, args.user.split(":", 2), args.store)
    print(server.server_address[1], flush=True)
    server.serve_forever()


if __name__ == "__main__":
    main()

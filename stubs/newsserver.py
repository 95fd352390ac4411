#!/usr/bin/env python3
"""Stand-in for a Usenet news server (NNTP), which Altavik reads from and posts to and which
cannot be had here. It answers the commands Altavik's news client (Nntp.vb) sends, with the
reply codes of RFC 3977.

It keeps its newsgroups and articles in a spool folder: one sub-folder per newsgroup, one file
per article named by its number (the raw article: headers, an empty line, the body). POST stores
the article in each named newsgroup that exists, so a later XOVER or ARTICLE returns it.

    python3 newsserver.py --port 1119 --spool /tmp/spool [--user U --password P]
                          [--groups alt.test,alt.binaries.test] [--max-connections N]
                          [--no-posting]

It listens on 127.0.0.1 only. With --user/--password every command except MODE READER,
AUTHINFO, DATE and QUIT answers 480 until AUTHINFO USER/PASS succeeds. With --max-connections a
client over that many open connections is greeted with 502 and closed. It prints "ready <port>"
on standard output once it listens (port 0 picks a free port).
"""

import argparse
import datetime
import email.utils
import fnmatch
import os
import socketserver
import sys
import threading
import time

LOCK = threading.Lock()


class Spool:
    def __init__(self, folder, groups):
        self.folder = folder
        os.makedirs(folder, exist_ok=True)
        for g in groups:
            if g:
                os.makedirs(os.path.join(folder, g), exist_ok=True)
        self.ids = {}
        self.counter = 0
        for g in self.groups():
            for n in self.numbers(g):
                mid = self.header(self.read(g, n), b"message-id")
                if mid and mid not in self.ids:
                    self.ids[mid] = (g, n)

    def groups(self):
        return sorted(d for d in os.listdir(self.folder) if os.path.isdir(os.path.join(self.folder, d)))

    def numbers(self, group):
        path = os.path.join(self.folder, group)
        return sorted(int(f) for f in os.listdir(path) if f.isdigit())

    def read(self, group, number):
        with open(os.path.join(self.folder, group, str(number)), "rb") as f:
            data = f.read()
        data = data.replace(b"\r\n", b"\n")
        return data[:-1].split(b"\n") if data.endswith(b"\n") else data.split(b"\n")

    @staticmethod
    def split(lines):
        for i, line in enumerate(lines):
            if line == b"":
                return lines[:i], lines[i + 1:]
        return lines, []

    @classmethod
    def header(cls, lines, name):
        head, _ = cls.split(lines)
        value = None
        for line in head:
            if line[:1] in (b" ", b"\t") and value is not None:
                value += b" " + line.strip()
            elif value is not None:
                break
            elif line.lower().startswith(name + b":"):
                value = line[len(name) + 1:].strip()
        return value

    def store(self, lines, groups):
        with LOCK:
            self.counter += 1
            mid = self.header(lines, b"message-id")
            if not mid:
                mid = ("<%d.%d@127.0.0.1>" % (int(time.time() * 1000), self.counter)).encode()
                lines = [b"Message-ID: " + mid] + lines
            if not self.header(lines, b"date"):
                lines = [b"Date: " + email.utils.formatdate(usegmt=True).encode()] + lines
            lines = [b"Path: 127.0.0.1!not-for-mail"] + lines
            for g in groups:
                numbers = self.numbers(g)
                n = numbers[-1] + 1 if numbers else 1
                with open(os.path.join(self.folder, g, str(n)), "wb") as f:
                    f.write(b"\r\n".join(lines) + b"\r\n")
                self.ids.setdefault(mid, (g, n))


class Handler(socketserver.StreamRequestHandler):
    def setup(self):
        super().setup()
        self.group = None
        self.user = None
        self.authenticated = not self.server.options.user

    def send(self, text):
        self.wfile.write(text.encode("latin-1") + b"\r\n")

    def send_lines(self, lines):
        out = []
        for line in lines:
            if isinstance(line, str):
                line = line.encode("latin-1")
            out.append(b"." + line if line.startswith(b".") else line)
        out.append(b".")
        self.wfile.write(b"\r\n".join(out) + b"\r\n")

    def handle(self):
        options = self.server.options
        with LOCK:
            self.server.clients += 1
            over = options.max_connections and self.server.clients > options.max_connections
        try:
            if over:
                self.send("502 too many connections")
                return
            self.send("201 127.0.0.1 news server ready (no posting)" if options.no_posting
                      else "200 127.0.0.1 news server ready (posting ok)")
            while True:
                raw = self.rfile.readline()
                if not raw:
                    return
                words = raw.decode("latin-1").strip().split()
                if not words:
                    continue
                command = words[0].upper()
                args = words[1:]
                if command == "QUIT":
                    self.send("205 closing connection")
                    return
                method = getattr(self, "do_" + command, None)
                if method is None:
                    self.send("500 unknown command")
                elif not self.authenticated and command not in ("AUTHINFO", "MODE", "DATE"):
                    self.send("480 authentication required")
                else:
                    method(args)
        except (ConnectionError, OSError):
            pass
        finally:
            with LOCK:
                self.server.clients -= 1

    # --- session -------------------------------------------------------------------------------

    def do_MODE(self, args):
        if args and args[0].upper() == "READER":
            self.send("201 no posting" if self.server.options.no_posting else "200 posting allowed")
        else:
            self.send("501 unknown mode")

    def do_AUTHINFO(self, args):
        options = self.server.options
        if len(args) < 2:
            self.send("501 syntax error")
        elif args[0].upper() == "USER":
            self.user = args[1]
            self.send("381 password required")
        elif args[0].upper() == "PASS":
            if self.user is None:
                self.send("482 authentication commands issued out of sequence")
            elif not options.user or (self.user == options.user and args[1] == options.password):
                self.authenticated = True
                self.send("281 authentication accepted")
            else:
                self.user = None
                self.send("481 authentication failed")
        else:
            self.send("501 unknown authinfo")

    def do_DATE(self, args):
        self.send("111 " + datetime.datetime.now(datetime.timezone.utc).strftime("%Y%m%d%H%M%S"))

    # --- groups --------------------------------------------------------------------------------

    def do_LIST(self, args):
        spool = self.server.spool
        lines = []
        for g in spool.groups():
            numbers = spool.numbers(g)
            high, low = (numbers[-1], numbers[0]) if numbers else (0, 1)
            lines.append("%s %d %d %s" % (g, high, low, "n" if self.server.options.no_posting else "y"))
        self.send("215 list of newsgroups follows")
        self.send_lines(lines)

    def do_GROUP(self, args):
        spool = self.server.spool
        if not args or args[0] not in spool.groups():
            self.send("411 no such newsgroup")
            return
        self.group = args[0]
        numbers = spool.numbers(self.group)
        if numbers:
            self.send("211 %d %d %d %s" % (len(numbers), numbers[0], numbers[-1], self.group))
        else:
            self.send("211 0 1 0 %s" % self.group)

    # --- articles ------------------------------------------------------------------------------

    def find(self, args):
        """Returns (number, lines) of the article the argument names (a number in the current
        group or a message-id), or sends the error."""
        spool = self.server.spool
        if args[0].startswith("<"):
            where = spool.ids.get(args[0].encode("latin-1"))
            if where is None:
                self.send("430 no article with that message-id")
                return None
            return 0, spool.read(*where)
        if self.group is None:
            self.send("412 no newsgroup selected")
            return None
        try:
            number = int(args[0])
        except ValueError:
            self.send("501 syntax error")
            return None
        if number not in spool.numbers(self.group):
            self.send("423 no article with that number")
            return None
        return number, spool.read(self.group, number)

    def reply(self, code, args, part):
        found = self.find(args)
        if found is None:
            return
        number, lines = found
        mid = (self.server.spool.header(lines, b"message-id") or b"<>").decode("latin-1")
        self.send("%d %d %s" % (code, number, mid))
        head, body = Spool.split(lines)
        self.send_lines({"head": head, "body": body, "article": lines}[part])

    def do_ARTICLE(self, args):
        self.reply(220, args, "article")

    def do_HEAD(self, args):
        self.reply(221, args, "head")

    def do_BODY(self, args):
        self.reply(222, args, "body")

    def selection(self, text):
        """Article numbers of the current group in a range such as "5-9"."""
        low, _, high = text.partition("-")
        low, high = int(low), int(high)
        return [n for n in self.server.spool.numbers(self.group) if low <= n <= high]

    def do_XOVER(self, args):
        spool = self.server.spool
        if self.group is None:
            self.send("412 no newsgroup selected")
            return
        try:
            numbers = self.selection(args[0])
        except ValueError:
            self.send("501 syntax error")
            return
        if not numbers:
            self.send("420 no article(s) selected")
            return
        self.send("224 overview information follows")
        out = []
        for n in numbers:
            lines = spool.read(self.group, n)
            _, body = Spool.split(lines)
            fields = [spool.header(lines, name) or b"" for name in
                      (b"subject", b"from", b"date", b"message-id", b"references")]
            size = sum(len(line) + 2 for line in lines)
            fields = [str(n).encode()] + [f.replace(b"\t", b" ") for f in fields] + \
                [str(size).encode(), str(len(body)).encode()]
            out.append(b"\t".join(fields))
        self.send_lines(out)

    def do_XPAT(self, args):
        spool = self.server.spool
        if len(args) < 3:
            self.send("501 syntax error")
            return
        name = args[0].lower().encode("latin-1")
        patterns = [p.encode("latin-1") for p in args[2:]]
        if self.group is None:
            self.send("412 no newsgroup selected")
            return
        try:
            items = [(n, spool.read(self.group, n)) for n in self.selection(args[1])]
        except ValueError:
            self.send("501 syntax error")
            return
        self.send("221 header follows")
        out = []
        for n, lines in items:
            value = spool.header(lines, name)
            if value is not None and any(fnmatch.fnmatchcase(value, p) for p in patterns):
                out.append(str(n).encode() + b" " + value)
        self.send_lines(out)

    def do_POST(self, args):
        spool = self.server.spool
        if self.server.options.no_posting:
            self.send("440 posting not permitted")
            return
        self.send("340 send article to be posted, end with <CR-LF>.<CR-LF>")
        lines = []
        while True:
            raw = self.rfile.readline()
            if not raw:
                return
            line = raw.rstrip(b"\r\n")
            if line == b".":
                break
            lines.append(line[1:] if line.startswith(b"..") else line)
        newsgroups = spool.header(lines, b"newsgroups") or b""
        groups = [g.strip().decode("latin-1") for g in newsgroups.split(b",")]
        groups = [g for g in groups if g in spool.groups()]
        if not groups or not spool.header(lines, b"from") or spool.header(lines, b"subject") is None:
            self.send("441 posting failed (needs From, Subject and an existing newsgroup)")
            return
        spool.store(lines, groups)
        self.send("240 article posted ok")


class Server(socketserver.ThreadingTCPServer):
    daemon_threads = True
    allow_reuse_address = True


def main():
    parser = argparse.ArgumentParser(description="Stand-in news server (NNTP) on 127.0.0.1.")
    parser.add_argument("--port", type=int, default=119)
    parser.add_argument("--spool", required=True)
    parser.add_argument("--user")
    parser.add_argument("--password")
    parser.add_argument("--groups", default="")
    parser.add_argument("--max-connections", type=int, default=0)
    parser.add_argument("--no-posting", action="store_true")
    options = parser.parse_args()
    server = Server(("127.0.0.1", options.port), Handler)
    server.options = options
    server.spool = Spool(options.spool, options.groups.split(","))
    server.clients = 0
    print("ready %d" % server.server_address[1], flush=True)
    try:
        server.serve_forever()
    except KeyboardInterrupt:
        pass


if __name__ == "__main__":
    sys.exit(main())

#!/usr/bin/env python3
"""Seeds the stand-in news server (newsserver.py) the way a Usenet poster program would: posts
files yEnc-encoded, split into parts of --part-size bytes, one article per part, with subjects
such as  "name.bin" yEnc (1/3).

    python3 yencpost.py --port 1119 --group alt.binaries.test FILE [FILE ...]
                        [--part-size 20000] [--user U --password P]
"""

import argparse
import os
import socket
import sys
import zlib

CRITICAL = (0x00, 0x0A, 0x0D, 0x3D)


def yenc_lines(data, width=128):
    """yEnc-encodes bytes into lines of about width characters."""
    lines, line = [], bytearray()
    for i, byte in enumerate(data):
        c = (byte + 42) & 0xFF
        edge = len(line) == 0 or len(line) >= width - 1 or i == len(data) - 1
        if c in CRITICAL or (edge and c in (0x09, 0x20)) or (len(line) == 0 and c == 0x2E):
            line += bytes((0x3D, (c + 64) & 0xFF))
        else:
            line.append(c)
        if len(line) >= width:
            lines.append(bytes(line))
            line = bytearray()
    if line:
        lines.append(bytes(line))
    return lines


def articles(path, group, poster, part_size):
    data = open(path, "rb").read()
    name = os.path.basename(path)
    total = max(1, (len(data) + part_size - 1) // part_size)
    for part in range(1, total + 1):
        begin = (part - 1) * part_size
        chunk = data[begin:begin + part_size]
        head = [
            "From: " + poster,
            "Newsgroups: " + group,
            'Subject: "%s" yEnc (%d/%d)' % (name, part, total),
        ]
        body = []
        if total > 1:
            body.append("=ybegin part=%d total=%d line=128 size=%d name=%s" % (part, total, len(data), name))
            body.append("=ypart begin=%d end=%d" % (begin + 1, begin + len(chunk)))
        else:
            body.append("=ybegin line=128 size=%d name=%s" % (len(data), name))
        lines = [l.encode("latin-1") for l in head] + [b""] + [l.encode("latin-1") for l in body]
        lines += yenc_lines(chunk)
        if total > 1:
            trailer = "=yend size=%d part=%d pcrc32=%08x" % (len(chunk), part, zlib.crc32(chunk))
            if part == total:
                trailer += " crc32=%08x" % zlib.crc32(data)
        else:
            trailer = "=yend size=%d crc32=%08x" % (len(chunk), zlib.crc32(chunk))
        lines.append(trailer.encode("latin-1"))
        yield lines


class Client:
    def __init__(self, port, user, password):
        self.sock = socket.create_connection(("127.0.0.1", port))
        self.file = self.sock.makefile("rb")
        self.expect(("200", "201"))
        if user:
            self.command("AUTHINFO USER " + user, ("381", "281"))
            self.command("AUTHINFO PASS " + (password or ""), ("281",))

    def expect(self, codes):
        line = self.file.readline().decode("latin-1").strip()
        if line[:3] not in codes:
            raise SystemExit("news server answered: " + line)
        return line

    def command(self, text, codes):
        self.sock.sendall(text.encode("latin-1") + b"\r\n")
        return self.expect(codes)

    def post(self, lines):
        self.command("POST", ("340",))
        out = [b"." + l if l.startswith(b".") else l for l in lines] + [b"."]
        self.sock.sendall(b"\r\n".join(out) + b"\r\n")
        self.expect(("240",))

    def quit(self):
        self.command("QUIT", ("205",))
        self.sock.close()


def main():
    parser = argparse.ArgumentParser(description="Posts files yEnc-encoded to the stand-in news server.")
    parser.add_argument("files", nargs="+")
    parser.add_argument("--port", type=int, default=119)
    parser.add_argument("--group", required=True)
    parser.add_argument("--part-size", type=int, default=20000)
    parser.add_argument("--user")
    parser.add_argument("--password")
    options = parser.parse_args()
    client = Client(options.port, options.user, options.password)
    for path in options.files:
        for lines in articles(path, options.group, "Poster <poster@example.invalid>", options.part_size):
            client.post(lines)
    client.quit()


if __name__ == "__main__":
    sys.exit(main())

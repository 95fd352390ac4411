#!/usr/bin/env python3
"""Stand-in for the web sites that Garviza.Nzb's search providers read (www.binsearch.info,
www.meganzb.com, www.newzleech.com, www.nzbclub.com, www.usenetsearch.nl, www.yabsearch.nl,
www.nntpsearch.nl, www.binaries.nl with v2api.binaries.nl, www.magnatic.com, www.nzbindex.nl and
nzb-portal.nl), and for the host behind Altavik's update URL. None of them can be reached here.

It is an HTTP proxy: the program keeps its own URLs and reaches this server through the
environment variable http_proxy (Mono's WebClient honours it). For each site it answers the
provider's List URL (the newsgroup list), its Find URL (a search) and its Download URL (an NZB
file) from one small data file of posts (posts.json beside this file). A search takes the
request's text (every word must be in the subject) and the filters the URL carries (poster,
newsgroup, minimum or maximum size, age, page), and the page is rendered in the markup that the
provider's parser reads. A download builds the NZB file of the post(s) named in the URL.
Requests for any other host are served from a folder of files (--files, default files/ beside
this file) as <folder>/<host>/<path>, e.g. files/updates.example/altavik.exe.

    python3 webserver.py PORT [--data posts.json] [--files DIR] [--verbose]

It listens on 127.0.0.1 only and prints "ready <port>" once it listens (port 0 picks a free one).
Then:  http_proxy=http://127.0.0.1:PORT mono program.exe
"""

import argparse
import datetime
import hashlib
import html
import json
import os
import sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import parse_qsl, quote, unquote, urlsplit

PAGE = 4          # result rows per page where the URL names no count
LIST_PAGE = 3     # groups per page of the paged group list (binaries.nl)
MB = 1024 * 1024
# Size ids of nzbclub.com's size choice: id 8 is the first entry.
CLUB_SIZES = [1, 5, 15, 25, 30, 40, 50, 75, 100, 200, 300, 400, 500, 750, 1000, 2000, 4000,
              5000, 6000, 7000, 8000, 9000, 10000, 11000, 12000, 13000, 14000, 15000, 16000,
              17000, 18000, 19000, 20000]

POSTS = []
GROUPS = []       # sorted names; a group's number is 101 + its index
FILES = "."


def load(path):
    with open(path, encoding="utf-8") as f:
        data = json.load(f)
    now = datetime.datetime.now(datetime.timezone.utc)
    shift = now - parse_date(data["now"])
    for p in data["posts"]:
        p["date"] = parse_date(p["date"]) + shift
        POSTS.append(p)
    GROUPS.extend(sorted({p["newsgroup"] for p in POSTS}))


def parse_date(s):
    return datetime.datetime.fromisoformat(s.replace("Z", "+00:00"))


def group_number(name):
    return 101 + GROUPS.index(name) if name in GROUPS else 0


def group_by_number(value):
    try:
        i = int(value) - 101
    except ValueError:
        return None
    return GROUPS[i] if 0 <= i < len(GROUPS) else ""


def group_hash(name):
    return hashlib.md5(name.encode("utf-8")).hexdigest()


def number(value, default=0):
    try:
        return int(float(value))
    except (TypeError, ValueError):
        return default


def search(text, poster="", group="", min_mb=0, max_mb=0, age=0):
    """Posts whose subject holds every word of text, matching the filters, newest first."""
    now = datetime.datetime.now(datetime.timezone.utc)
    words = text.lower().split()
    found = []
    for p in POSTS:
        subject = p["subject"].lower()
        if not words or not all(w in subject for w in words):
            continue
        if poster and poster.lower() not in p["poster"].lower():
            continue
        if group is None or (group and group.lower() != p["newsgroup"].lower()):
            continue
        if min_mb and p["size"] < min_mb * MB:
            continue
        if max_mb and p["size"] > max_mb * MB:
            continue
        if age and (now - p["date"]).total_seconds() > age * 86400:
            continue
        found.append(p)
    found.sort(key=lambda p: p["date"], reverse=True)
    return found


def page_of(rows, page, count=PAGE):
    """page counts from 0."""
    return rows[page * count:(page + 1) * count] if page >= 0 else []


def size_text(size):
    if size >= 1024 * MB:
        return "%.1f GB" % (size / (1024 * MB))
    if size >= MB:
        return "%.0f MB" % (size / MB)
    return "%.0f KB" % (size / 1024)


def age_text(p, hours="h"):
    days = (datetime.datetime.now(datetime.timezone.utc) - p["date"]).total_seconds() / 86400
    if days < 1:
        return "%.1f %s" % (days * 24, hours)
    return "%.1f d" % days


def short_group(name):
    """alt.binaries.sounds.mp3 -> a.b.s.mp3: every part but the last cut to its first letter."""
    parts = name.split(".")
    return ".".join([x[:1] for x in parts[:-1]] + parts[-1:])


def e(s):
    return html.escape(str(s), quote=True)


def u(s):
    """A value for a link's query or path."""
    return e(quote(s, safe=""))


def page(title, body):
    return ("<!DOCTYPE html>\n<html><head><title>%s</title>\n"
            "<style>td { padding: 2px }</style></head>\n<body>\n%s\n</body></html>\n" % (e(title), body))


def nzb(ids):
    """The NZB file of the posts with these ids (None when there is none)."""
    posts = [p for i in ids for p in POSTS if str(p["id"]) == str(i).strip()]
    if not posts:
        return None
    out = ['<?xml version="1.0" encoding="utf-8"?>',
           '<!DOCTYPE nzb PUBLIC "-//newzBin//DTD NZB 1.1//EN" "http://www.newzbin.com/DTD/nzb/nzb-1.1.dtd">',
           '<nzb xmlns="http://www.newzbin.com/DTD/2003/nzb">']
    for p in posts:
        out.append(' <file poster="%s" date="%d" subject="%s">'
                   % (e(p["poster"]), int(p["date"].timestamp()), e(p["subject"])))
        out.append('  <groups>\n   <group>%s</group>\n  </groups>' % e(p["newsgroup"]))
        out.append('  <segments>')
        n = len(p["segments"])
        for s in p["segments"]:
            size = p["size"] // n + (p["size"] % n if s["number"] == n else 0)
            out.append('   <segment bytes="%d" number="%d">%s</segment>' % (size, s["number"], e(s["id"])))
        out.append('  </segments>\n </file>')
    out.append('</nzb>')
    return "\n".join(out) + "\n"


def size_filter(q, low="minsize", high="maxsize"):
    return number(q.get(low)), number(q.get(high))


# ---- one function per site: (path, query) -> (content type, text) or None for 404 ----

def binsearch(path, q):
    if path == "/groups.php":
        return page("Groups", "\n".join('<a href="/browse.php?bg=%s">%s</a><br>' % (e(g), e(g)) for g in GROUPS))
    if path == "/" and q.get("action") == "nzb":
        return nzb([k for k, v in q.items() if k.isdigit() and v == "on"])
    if path == "/index.php":
        lo, hi = size_filter(q)
        found = search(q.get("q", ""), group=q.get("adv_g", ""), min_mb=lo, max_mb=hi, age=number(q.get("adv_age")))
        rows = ['<tr><td><input type="checkbox" name="%d"></td><td><span class="s">%s</span></td><td>%s</td>'
                '<td><a href="/?q=%s">%s</a></td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), size_text(p["size"]), u(p["poster"]), e(p["poster"]),
                   e(p["newsgroup"]), age_text(p)) for p in page_of(found, number(q.get("page"), 1) - 1)]
        return page("Search", '<table><tr><td class="total">%d</td></tr>\n%s\n</table>' % (len(found), "\n".join(rows)))


def meganzb(path, q):
    if path == "/groups.php":
        return page("Groups", "\n".join('<a style="font-weight:bold" href="browse.php?g=%s">%s</a><br>' % (e(g), e(g)) for g in GROUPS))
    if path == "/nzb.php":
        return nzb([k for k, v in q.items() if v == "cid"])
    if path == "/search.php":
        lo, hi = size_filter(q)
        found = search(q.get("q", ""), group=q.get("group", ""), min_mb=lo, max_mb=hi)
        rows = ['<tr class="result"><td><a href="nzb.php?%d=cid">%s</a></td><td>%s</td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), e(p["newsgroup"]), size_text(p["size"]), age_text(p))
                for p in page_of(found, number(q.get("p"), 1) - 1)]
        return page("Search", "<table>\n%s\n</table>" % "\n".join(rows))


def newzleech(path, q):
    if path != "/":
        return None
    if q.get("b"):
        options = "\n".join('<option value="%d">%s</option>' % (group_number(g), e(g)) for g in GROUPS)
        return page("Groups", '<select name="group" size="1">\n<option value="0">all groups</option>\n%s\n</select>' % options)
    if q.get("m") == "gen":
        return nzb([q.get("post", "")])
    if "q" in q:
        lo, hi = size_filter(q)
        group = group_by_number(q["group"]) if "group" in q else ""
        found = search(q["q"], group=group, min_mb=lo, max_mb=hi, age=number(q.get("age")))
        rows = ['<tr><td class="check"><input type="checkbox" name="binary[]" value="%d"></td>'
                '<td class="subject"><a href="?p=%d">%s</a></td><td class="size">%s</td>'
                '<td class="group">%s</td><td class="age">%s</td></tr>'
                % (p["id"], p["id"], e(p["subject"]), size_text(p["size"]), e(short_group(p["newsgroup"])), age_text(p))
                for p in page_of(found, number(q.get("p"), 1) - 1)]
        return page("Search", "<table>\n%s\n</table>" % "\n".join(rows))


def nzbclub(path, q):
    if path == "/usenetgroups.aspx":
        return page("Groups", "\n".join('<a href="../search.aspx?q=%s" class="usenetgroup">%s</a>' % (e(g), e(g)) for g in GROUPS))
    if path == "/nzbdownload.aspx":
        return nzb([q.get("cid", "")])
    if path == "/search.aspx":
        def mb(key):
            i = number(q.get(key)) - 8
            return CLUB_SIZES[i] if 0 <= i < len(CLUB_SIZES) else 0
        found = search(q.get("q", ""), poster=q.get("qfrom", ""), group=q.get("qg", ""),
                       min_mb=mb("szmin"), max_mb=mb("szmax"), age=number(q.get("age")))
        rows = ['<div class="project"><input type="checkbox" name="cid" value="%d"/>\n'
                ' <a class="subject" href="/nzb_view/%d">%s</a> <span class="size">%s</span>\n'
                ' <a class="poster" href="/search.aspx?qfrom=%s">%s</a> <a class="group" href="/search.aspx?qg=%s">%s</a>'
                ' <span class="age">%s</span></div>'
                % (p["id"], p["id"], e(p["subject"]), size_text(p["size"]), u(p["poster"]), e(p["poster"]),
                   u(p["newsgroup"]), e(p["newsgroup"]), age_text(p)) for p in page_of(found, number(q.get("p"), 1) - 1)]
        return page("Search", '<p>Found <span class="total">%d</span> posts</p>\n%s' % (len(found), "\n".join(rows)))


def usenetsearch(path, q):
    if path == "/":
        options = "\n".join('<option value="%s">%s</option>' % (e(g), e(g)) for g in GROUPS)
        return page("Groups", '<select name="g" size="1">\n<option value="">alle groepen</option>\n%s\n</select>' % options)
    if path == "/nzb.php":
        return nzb([k for k, v in q.items() if v == "cid"])
    if path == "/search.php":
        lo, hi = size_filter(q)
        found = search(q.get("q", ""), group=q.get("g", ""), min_mb=lo, max_mb=hi, age=number(q.get("age")))
        rows = ['<tr><td><input type="checkbox" name="%d" value="cid"></td><td class="subject">%s</td>'
                '<td class="poster">%s</td><td class="size">%s</td><td class="group">%s</td><td class="age">%s</td></tr>'
                % (p["id"], e(p["subject"]), e(p["poster"]), size_text(p["size"]), e(p["newsgroup"]), age_text(p, "uren"))
                for p in page_of(found, number(q.get("p"), 1) - 1)]
        return page("Zoeken", "<table>\n%s\n</table>" % "\n".join(rows))


def yabse(path, q):
    if path.startswith("/nzb/"):
        return nzb([path[5:]])
    if path == "/search.php":
        rows = ['<tr><td><a href="/nzb/%d">%s</a></td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), size_text(p["size"]), age_text(p))
                for p in page_of(search(q.get("q", "")), number(q.get("page"), 1) - 1)]
        return page("Search", "<table>\n%s\n</table>" % "\n".join(rows))


def nntpsearch(path, q):
    if path == "/":
        options = "\n".join('<option value="%d">%s</option>' % (group_number(g), e(g)) for g in GROUPS)
        return page("Zoeken", '<form><select name="group" size="1">\n<option value="-">alle groepen</option>\n%s\n</select></form>' % options)
    if path.startswith("/nzb/") and path.endswith(".nzb"):
        return nzb([path[5:-4].lstrip("0")])
    parts = [unquote(x) for x in path.split("/")]
    # /search/{text}/{poster or -}/{group number or -}/allwords/agefirst/{1,0,0,age,min,max,0,count,page}/
    if len(parts) >= 8 and parts[1] == "search":
        text, poster, group, flags = parts[2], parts[3], parts[4], parts[7].split(",")
        if len(flags) < 9:
            return None
        found = search(text, poster="" if poster == "-" else poster,
                       group="" if group == "-" else group_by_number(group),
                       min_mb=number(flags[4]), max_mb=number(flags[5]), age=number(flags[3]))
        count = max(number(flags[7], PAGE), 1)
        rows = ['<tr><td><input type="checkbox" name="check_%08d"></td><td><b>%s</b><br><small>%d parts</small>'
                '<small>%s</small><small>yEnc</small><span>%s</span>\n<a href="nzb/%08d.nzb">nzb</a></td>'
                '<td>%s</td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), len(p["segments"]), e(p["newsgroup"]), e(p["poster"]), p["id"],
                   size_text(p["size"]), e(p["newsgroup"].replace("alt.binaries.", "a.b.").replace(".sounds.", ".snds.")),
                   age_text(p, "uren")) for p in page_of(found, number(flags[8]), count)]
        return page("Zoeken", "<table>\n%s\n</table>" % "\n".join(rows))


def binaries(path, q):
    if path == "/list":
        groups = page_of(GROUPS, number(q.get("p"), 1) - 1, LIST_PAGE)
        return page("Groups", "\n".join('<a href="/group/%s">%s</a><br>' % (e(g), e(g)) for g in groups))
    if path == "/search":
        rows = ['<tr><td><a class="nzb" href="/nzb/%d">%s</a></td><td><a href="/group/%s">%s</a></td>'
                '<td><a href="/poster/%s">%s</a></td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), u(p["newsgroup"]), e(p["newsgroup"]), u(p["poster"]), e(p["poster"]),
                   size_text(p["size"]), age_text(p)) for p in page_of(search(q.get("q", "")), number(q.get("p"), 1) - 1)]
        return page("Search", "<table>\n%s\n</table>" % "\n".join(rows))


def binaries_api(path, q):
    if path.startswith("/nzb/"):
        return nzb([path[5:]])


def magnatic(path, q):
    if path == "/cgi/abnzb_get.pl":
        return nzb([q.get("id", "")])
    if path == "/cgi/abnzb_show.pl" and q.get("what") == "grouplist":
        return page("Groups", "\n".join('<a href="/cgi/abnzb_show.pl?what=group&amp;g=%s">%s</a><br>' % (e(g), e(g)) for g in GROUPS))
    if path == "/cgi/abnzb_show.pl" and q.get("what") == "search":
        rows = ['<tr><td><a href="/cgi/abnzb_get.pl?id=%d">%s</a></td><td>%s</td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), e(p["newsgroup"]), size_text(p["size"]), age_text(p))
                for p in page_of(search(q.get("q", "")), number(q.get("page"), 1) - 1)]
        return page("Search", "<table>\n%s\n</table>" % "\n".join(rows))


def nzbindex(path, q):
    if path == "/search":
        items = "\n".join('<input name="g[]" id="group_%s" type="checkbox" class="checkbox" value="%s" />\n'
                          '<label class="checkbox" for="group_%s">%s</label><br>' % (h, h, h, e(g))
                          for g, h in ((g, group_hash(g)) for g in GROUPS))
        return page("Search", "<form>\n%s\n</form>" % items)
    if path.startswith("/download/"):
        return nzb([path.strip("/").split("/")[-1]])
    if path == "/search/":
        lo, hi = size_filter(q)
        group = next((g for g in GROUPS if group_hash(g) == q["g[]"]), None) if "g[]" in q else ""
        found = search(q.get("q", ""), poster=q.get("poster", ""), group=group, min_mb=lo, max_mb=hi,
                       age=number(q.get("age")))
        rows = ['<tr><td><input type="checkbox" name="r[]" value="%d"></td><td><label for="box%d">%s</label>'
                '<div><a href="http://www.nzbindex.nl/download/%d/">Download</a></div></td>'
                '<td>%s</td><td>%s</td><td>%s</td><td>%s</td></tr>'
                % (p["id"], p["id"], e(p["subject"]), p["id"], size_text(p["size"]), e(p["poster"]),
                   e(p["newsgroup"]), age_text(p)) for p in page_of(found, number(q.get("p")))]
        return page("Search", '<p><span class="count">%d</span> results</p>\n<table>\n%s\n</table>' % (len(found), "\n".join(rows)))


def nzbportal(path, q):
    if path == "/x.php":
        return nzb([q.get("id", "")])
    if path == "/index.php":
        rows = ['<tr><td><a href="x.php?id=%d">%s</a></td><td>%s</td><td>%s</td><td>%s</td><td>%s</td></tr>'
                % (p["id"], e(p["subject"]), e(p["poster"]), size_text(p["size"]), e(p["newsgroup"]), age_text(p))
                for p in page_of(search(q.get("search", "")), number(q.get("page"), 1) - 1)]
        return page("Zoeken", "<table>\n%s\n</table>" % "\n".join(rows))


SITES = {
    "www.binsearch.info": binsearch,
    "www.meganzb.com": meganzb,
    "www.newzleech.com": newzleech,
    "www.nzbclub.com": nzbclub,
    "www.usenetsearch.nl": usenetsearch,
    "www.yabsearch.nl": yabse,
    "www.nntpsearch.nl": nntpsearch,
    "www.binaries.nl": binaries,
    "v2api.binaries.nl": binaries_api,
    "www.magnatic.com": magnatic,
    "www.nzbindex.nl": nzbindex,
    "nzb-portal.nl": nzbportal,
}


class Handler(BaseHTTPRequestHandler):
    verbose = False

    def do_GET(self):
        url = urlsplit(self.path)
        host = (url.hostname or self.headers.get("Host", "").split(":")[0]).lower()
        query = dict(parse_qsl(url.query, keep_blank_values=True))
        site = SITES.get(host)
        if site is not None:
            text = site(url.path or "/", query)
            if text is None:
                return self.send(404, b"not found", "text/plain")
            kind = "application/x-nzb" if text.startswith("<?xml") else "text/html"
            return self.send(200, text.encode("utf-8"), kind + "; charset=utf-8")
        # Any other host: a file of the files folder
        name = os.path.normpath(os.path.join(FILES, host, unquote(url.path).lstrip("/")))
        if host and name.startswith(os.path.join(FILES, host)) and os.path.isfile(name):
            with open(name, "rb") as f:
                return self.send(200, f.read(), "application/octet-stream")
        self.send(404, b"not found", "text/plain")

    def send(self, code, body, kind):
        self.send_response(code)
        self.send_header("Content-Type", kind)
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def log_message(self, format, *args):
        if self.verbose:
            sys.stderr.write("%s\n" % (format % args))


def main():
    global FILES
    here = os.path.dirname(os.path.abspath(__file__))
    parser = argparse.ArgumentParser(description="Stand-in web server for the NZB search sites")
    parser.add_argument("port", type=int)
    parser.add_argument("--data", default=os.path.join(here, "posts.json"))
    parser.add_argument("--files", default=os.path.join(here, "files"))
    parser.add_argument("--verbose", action="store_true")
    args = parser.parse_args()
    FILES = os.path.abspath(args.files)
    Handler.verbose = args.verbose
    load(args.data)
    server = ThreadingHTTPServer(("127.0.0.1", args.port), Handler)
    print("ready %d" % server.server_address[1], flush=True)
    try:
        server.serve_forever()
    except KeyboardInterrupt:
        pass


if __name__ == "__main__":
    main()

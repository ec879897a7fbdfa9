#!/usr/bin/python3
"""Stand-in for the ft Community website, which cannot be had here: a small server on 127.0.0.1.

HTTP: uploader/kategorien.php (the category tree from categories.txt, one "ID Name" a line, a
leading + for each level below the top), uploader/logincheck.php (checks usr/pwd against users.txt
and answers the FTP account), uploader/move.php (takes an uploaded project over into the published
area under its category) and categories.php?cat_id=N (a category's name and published projects).
FTP (pyftpdlib): the upload area, one folder per project. Run it with Debian's /usr/bin/python3:

    /usr/bin/python3 stubs/ftcommunity/server.py --http-port 8080 --ftp-port 2121 --data /tmp/ftc

It is not the ft Community website.
"""
import argparse
import html
import os
import re
import shutil
import threading
import urllib.parse
import xml.etree.ElementTree as ElementTree
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

HERE = os.path.dirname(os.path.abspath(__file__))
lock = threading.Lock()


class Site:
    def __init__(self, data):
        self.upload = os.path.join(data, "upload")
        self.published = os.path.join(data, "published")
        self.added = os.path.join(data, "added-categories.txt")
        os.makedirs(self.upload, exist_ok=True)
        os.makedirs(self.published, exist_ok=True)
        self.users = {}
        with open(os.path.join(HERE, "users.txt"), encoding="utf-8") as f:
            for line in f:
                if line.strip() and not line.startswith("#"):
                    name, password, ftp_user, ftp_password = line.split()
                    self.users[name] = (password, ftp_user, ftp_password)
        # Each category: id -> [name, parent id or None]; order keeps the file's order.
        self.categories = {}
        parents = []
        with open(os.path.join(HERE, "categories.txt"), encoding="utf-8") as f:
            for line in f:
                text = line.strip()
                if not text:
                    continue
                depth = len(text) - len(text.lstrip("+"))
                ident, name = text[depth:].strip().split(" ", 1)
                del parents[depth:]
                self.categories[int(ident)] = [name.strip(), parents[-1] if parents else None]
                parents.append(int(ident))
        if os.path.exists(self.added):
            with open(self.added, encoding="utf-8") as f:
                for line in f:
                    parent, ident, name = line.rstrip("\n").split(" ", 2)
                    self.categories[int(ident)] = [name, int(parent)]

    def category_lines(self, parent=None, depth=0):
        for ident, (name, above) in self.categories.items():
            if above == parent:
                yield "+" * depth + "%d %s" % (ident, name)
                yield from self.category_lines(ident, depth + 1)

    def login(self, form):
        user = self.users.get(form.get("usr", ""))
        return user if user and user[0] == form.get("pwd", "") else None

    def add_category(self, parent, name):
        ident = max(self.categories) + 1
        self.categories[ident] = [name, parent]
        with open(self.added, "a", encoding="utf-8") as f:
            f.write("%d %d %s\n" % (parent, ident, name))
        return ident

    def move(self, form):
        if not self.login(form):
            return "Fehler: Anmeldename oder Kennwort sind ungültig."
        project = form.get("id", "")
        if not re.fullmatch(r"[0-9a-fA-F-]{36}", project):
            return "Fehler: ungültige Projektkennung."
        folder = os.path.join(self.upload, project)
        info_file = os.path.join(folder, "ProjectInfo.xml")
        if not os.path.isfile(info_file):
            return "Fehler: ProjectInfo.xml fehlt."
        info = ElementTree.parse(info_file).getroot()
        images = [e.findtext("PublishedFileName") for e in info.iter("FtcImageInfo")]
        for name in images:
            if os.path.basename(name) != name or not os.path.isfile(os.path.join(folder, name)):
                return "Fehler: Das Bild %s fehlt." % name
        category = int(info.findtext("CategoryId", "-1"))
        if category not in self.categories:
            return "Fehler: Die Kategorie %d gibt es nicht." % category
        subcategory = (info.findtext("NewSubcategoryName") or "").strip()
        if subcategory:
            category = self.add_category(category, subcategory)
        target = os.path.join(self.published, str(category), project)
        os.makedirs(target, exist_ok=True)
        for name in images + ["ProjectInfo.xml"]:
            shutil.move(os.path.join(folder, name), os.path.join(target, name))
        # The folder stays in the upload area; the program removes it.
        return "fertig %d" % category

    def category_page(self, ident):
        if ident not in self.categories:
            return "<html><body><h1>Unbekannte Kategorie</h1></body></html>"
        name, parent = self.categories[ident]
        parts = ["<html><head><meta charset='utf-8'><title>%s</title></head><body>" % html.escape(name),
                 "<h1>%s</h1>" % html.escape(name), "<ul>"]
        for sub, (sub_name, above) in self.categories.items():
            if above == ident:
                parts.append("<li><a href='categories.php?cat_id=%d'>%s</a></li>" % (sub, html.escape(sub_name)))
        parts.append("</ul><ol>")
        folder = os.path.join(self.published, str(ident))
        for project in sorted(os.listdir(folder)) if os.path.isdir(folder) else []:
            info = ElementTree.parse(os.path.join(folder, project, "ProjectInfo.xml")).getroot()
            parts.append("<li>%s von %s: %d Bilder</li>" % (
                html.escape(info.findtext("Title", "")), html.escape(info.findtext("FtcUserName", "")),
                len(list(info.iter("FtcImageInfo")))))
        parts.append("</ol></body></html>")
        return "\n".join(parts)


def make_handler(site):
    class Handler(BaseHTTPRequestHandler):
        def answer(self, text, content_type="text/plain", encoding="iso-8859-1"):
            body = text.encode(encoding, "replace")
            self.send_response(200)
            self.send_header("Content-Type", "%s; charset=%s" % (content_type, encoding))
            self.send_header("Content-Length", str(len(body)))
            self.end_headers()
            self.wfile.write(body)

        def do_GET(self):
            url = urllib.parse.urlparse(self.path)
            if url.path == "/uploader/kategorien.php":
                with lock:
                    self.answer("\r\n".join(site.category_lines()) + "\r\n")
            elif url.path == "/categories.php":
                ident = urllib.parse.parse_qs(url.query).get("cat_id", ["-1"])[0]
                with lock:
                    self.answer(site.category_page(int(ident) if ident.isdigit() else -1), "text/html", "utf-8")
            else:
                self.send_error(404)

        def do_POST(self):
            length = int(self.headers.get("Content-Length", "0"))
            form = {k: v[0] for k, v in urllib.parse.parse_qs(self.rfile.read(length).decode("ascii")).items()}
            path = urllib.parse.urlparse(self.path).path
            with lock:
                if path == "/uploader/logincheck.php":
                    user = site.login(form)
                    self.answer("login ok\n%s\n%s\n" % user[1:] if user else "login failed\n")
                elif path == "/uploader/move.php":
                    self.answer(site.move(form))
                else:
                    self.send_error(404)

        def log_message(self, *args):
            pass

    return Handler


def main():
    parser = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    parser.add_argument("--http-port", type=int, default=8080)
    parser.add_argument("--ftp-port", type=int, default=2121)
    parser.add_argument("--data", default="/tmp/ftcommunity-stand-in")
    args = parser.parse_args()
    site = Site(args.data)

    web = ThreadingHTTPServer(("127.0.0.1", args.http_port), make_handler(site))
    threading.Thread(target=web.serve_forever, daemon=True).start()

    authorizer = DummyAuthorizer()
    for ftp_user, ftp_password in {(u[1], u[2]) for u in site.users.values()}:
        authorizer.add_user(ftp_user, ftp_password, site.upload, perm="elrdmw")
    FTPHandler.authorizer = authorizer
    ftp = FTPServer(("127.0.0.1", args.ftp_port), FTPHandler)
    print("ready", flush=True)
    ftp.serve_forever()


if __name__ == "__main__":
    main()

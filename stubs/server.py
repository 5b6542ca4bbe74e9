#!/usr/bin/env python3
"""Stand-in for the servers Deck Lister talks to, which cannot be reached here: the card sites
magiccards.info and gatherer.wizards.com, the update check (updates.example) and the deck host
(www.deckhost.example). It is an HTTP proxy on 127.0.0.1: run the program with
http_proxy=http://127.0.0.1:PORT and its requests for those hosts come here. Card data comes from
cards.json beside this file; card images are plain PNGs drawn from the card's name.

usage: server.py PORT [--version NEWEST] [--decks FOLDER]
"""
import argparse
import html
import json
import os
import re
import struct
import tempfile
import zlib
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import unquote, unquote_plus, urlsplit

HERE = os.path.dirname(os.path.abspath(__file__))
CARDS = json.load(open(os.path.join(HERE, "cards.json"), encoding="utf-8"))
SYMBOLS = {"W": "White", "U": "Blue", "B": "Black", "R": "Red", "G": "Green"}
NUMBERS = ["Zero", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine"]


def find(name):
    """The listed card of that name, case ignored, and its index; (None, -1) when not listed."""
    for index, card in enumerate(CARDS):
        if card["name"].lower() == name.strip().lower():
            return card, index
    return None, -1


def card_png(name, width=223, height=310):
    """A PNG of one flat colour taken from the card's name, with a darker frame."""
    seed = zlib.crc32(name.encode("utf-8"))
    colour = bytes([64 + seed % 160, 64 + (seed >> 8) % 160, 64 + (seed >> 16) % 160])
    frame = bytes([30, 30, 30])
    rows = []
    for y in range(height):
        edge = y < 10 or y >= height - 10
        rows.append(b"\x00" + b"".join(frame if edge or x < 10 or x >= width - 10 else colour for x in range(width)))

    def chunk(kind, data):
        return struct.pack(">I", len(data)) + kind + data + struct.pack(">I", zlib.crc32(kind + data))

    header = struct.pack(">IIBBBBB", width, height, 8, 2, 0, 0, 0)
    return b"\x89PNG\r\n\x1a\n" + chunk(b"IHDR", header) + chunk(b"IDAT", zlib.compress(b"".join(rows))) + chunk(b"IEND", b"")


def magiccards_page(card, index):
    cost = ", %s (%d)" % (card["cost"], card["cmc"]) if card["cost"] else ""
    return ('<html><head><title>%s</title></head><body>\n'
            '<table border="0" cellpadding="0" cellspacing="0" width="100%%" class="t0"><tr>\n'
            '<td valign="top"><img src="/scans/en/dl/%d.jpg" alt="%s" width="312" height="445"></td>\n'
            '<td valign="top"><span><a href="/dl/en/%d.html">%s</a></span>\n'
            '<p>%s%s<br></p>\n<p class="ctext"><b style="background: #feffc5;">%s</b></p>\n'
            '</td></tr></table></body></html>' % (
                html.escape(card["name"]), index, html.escape(card["name"]), index, card["name"],
                card["type"], cost, html.escape(card["text"])))


def gatherer_symbols(cost):
    """One symbol image for the generic number, then one for each coloured symbol."""
    parts = re.findall(r"\d+|[WUBRG]", cost)
    out = []
    for part in parts:
        alt = SYMBOLS.get(part) or NUMBERS[int(part)]
        out.append('<img src="/Handlers/Image.ashx?size=medium&amp;name=%s&amp;type=symbol" alt="%s" align="absbottom" />' % (part, alt))
    return "".join(out)


def gatherer_page(card, index):
    rows = ['<div class="row"><div class="label">Card Name:</div><div class="value">%s</div></div>' % card["name"]]
    if card["cost"]:
        rows.append('<div class="row"><div class="label">Mana Cost:</div><div class="value">%s</div></div>' % gatherer_symbols(card["cost"]))
        rows.append('<div class="row"><div class="label">Converted Mana Cost:</div><div class="value">%d</div></div>' % card["cmc"])
    rows.append('<div class="row"><div class="label">Types:</div><div class="value">%s</div></div>' % card["type"])
    rows.append('<div class="row"><div class="label">Card Text:</div><div class="value"><div class="cardtextbox">%s</div></div></div>' % html.escape(card["text"]))
    rows.append('<div class="row"><div class="label">Expansion:</div><div class="value">Deck Lister Stand-in</div></div>')
    return ('<html><body>\n<!-- Card Details Table -->\n<table><tr><td>'
            '<img src="../../Handlers/Image.ashx?multiverseid=%d&amp;type=card" id="cardImage" alt="%s" /></td><td>\n%s\n'
            '</td></tr></table>\n<!-- End Card Details Table -->\n</body></html>' % (index, html.escape(card["name"]), "\n".join(rows)))


def multipart_file(content_type, body):
    """The (file name, bytes) of the first file part of a multipart/form-data body."""
    boundary = re.search(r'boundary="?([^";]+)"?', content_type).group(1).encode()
    for part in body.split(b"--" + boundary):
        head, _, data = part.partition(b"\r\n\r\n")
        match = re.search(rb'filename="([^"]*)"', head)
        if match:
            return match.group(1).decode("utf-8", "replace"), data[:-2] if data.endswith(b"\r\n") else data
    return None, None


class Handler(BaseHTTPRequestHandler):
    protocol_version = "HTTP/1.0"

    def log_message(self, format, *args):
        pass

    def reply(self, status, body, kind="text/html; charset=utf-8"):
        data = body.encode("utf-8") if isinstance(body, str) else body
        self.send_response(status)
        self.send_header("Content-Type", kind)
        self.send_header("Content-Length", str(len(data)))
        self.end_headers()
        self.wfile.write(data)

    def target(self):
        url = urlsplit(self.path)
        host = (url.hostname or self.headers.get("Host", "").split(":")[0]).lower()
        return host, url.path, url.query

    def do_GET(self):
        host, path, query = self.target()
        if host == "magiccards.info" and path == "/card.php":
            card, index = find(unquote_plus(query.partition("card=")[2]))
            if card:
                return self.reply(200, magiccards_page(card, index))
            return self.reply(200, "<html><body><p>Your query did not match any cards: no cards found.</p></body></html>")
        if host == "magiccards.info" and path.startswith("/scans/"):
            return self.image(re.search(r"/(\d+)\.jpg$", path))
        if host == "gatherer.wizards.com" and path == "/Pages/Search/Default.aspx":
            match = re.search(r"m/\^(.*)\$/", unquote_plus(query))
            name = match.group(1) if match else ""
            name = name.replace("\\xC6", "Æ").replace("\\s", " ").replace("/s", " ")
            card, index = find(name)
            if card:
                return self.reply(200, gatherer_page(card, index))
            return self.reply(200, "<html><body><p>Your search returned zero results.</p></body></html>")
        if host == "gatherer.wizards.com" and path == "/Handlers/Image.ashx":
            return self.image(re.search(r"multiverseid=(\d+)", query))
        if host == "updates.example" and path == "/decklister/version.aspx":
            return self.reply(200, self.server.newest, "text/plain")
        if host == "www.deckhost.example" and path.startswith("/decklister/decks/"):
            name = os.path.basename(unquote(path[len("/decklister/decks/"):]))
            kept = os.path.join(self.server.decks, name)
            if name and os.path.isfile(kept):
                return self.reply(200, open(kept, "rb").read(), "application/octet-stream")
        self.reply(404, "Not found", "text/plain")

    def do_POST(self):
        host, path, _ = self.target()
        body = self.rfile.read(int(self.headers.get("Content-Length", 0)))
        if host == "www.deckhost.example" and path == "/decklister/upload.aspx":
            name, data = multipart_file(self.headers.get("Content-Type", ""), body)
            if name:
                name = os.path.basename(name.replace("\\", "/"))
                with open(os.path.join(self.server.decks, name), "wb") as f:
                    f.write(data)
                return self.reply(200, "Deck %s uploaded." % name, "text/plain")
            return self.reply(400, "No deck file in the upload.", "text/plain")
        self.reply(404, "Not found", "text/plain")

    def image(self, match):
        index = int(match.group(1)) if match else -1
        if 0 <= index < len(CARDS):
            return self.reply(200, card_png(CARDS[index]["name"]), "image/png")
        self.reply(404, "Not found", "text/plain")


def main():
    parser = argparse.ArgumentParser()
    parser.add_argument("port", type=int)
    parser.add_argument("--version", default="0.0.0.0", help="the newest version the update check reports")
    parser.add_argument("--decks", default=None, help="where uploaded decks are kept")
    args = parser.parse_args()
    server = ThreadingHTTPServer(("127.0.0.1", args.port), Handler)
    server.newest = args.version
    server.decks = args.decks or tempfile.mkdtemp(prefix="deckhost-")
    os.makedirs(server.decks, exist_ok=True)
    server.serve_forever()


if __name__ == "__main__":
    main()

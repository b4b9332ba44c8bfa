# Stand-in for the rdv-sync.example web services (not the service's own code): only the two calls Fennedex makes.
#   GET  /rdvapi/check?id_clinic=&id_med=  -> {"ok":true} when the clinic has an active row in YOUR_DATABASE.clinic
#   POST /cashapi/sync  {id_clinic, dt_date, med, vers, nb_soins, new_pat} -> one row in YOUR_DATABASE.cash_sync
#                       per clinic, date and doctor (a new post of the same day replaces it: the program re-posts each load)
# HTTPS on 127.0.0.1:443 with the certificate made by start.sh. Needs Debian python3-pymysql.
import json, ssl, sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from urllib.parse import urlsplit, parse_qs
import pymysql

def db():
    return pymysql.connect(host="127.0.0.1", user="YOUR_USER", password="YOUR_PASSWORD",
                           database="YOUR_DATABASE", autocommit=True)

class Handler(BaseHTTPRequestHandler):
    def answer(self, code, obj):
        body = json.dumps(obj).encode()
        self.send_response(code)
        self.send_header("Content-Type", "application/json")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def do_GET(self):
        url = urlsplit(self.path)
        if url.path != "/rdvapi/check":
            return self.answer(404, {"ok": False})
        q = parse_qs(url.query)
        try:
            clinic = int(q["id_clinic"][0]); int(q["id_med"][0])
        except (KeyError, ValueError):
            return self.answer(400, {"ok": False})
        with db() as c, c.cursor() as cur:
            cur.execute("SELECT active FROM clinic WHERE id_clinic=%s", (clinic,))
            row = cur.fetchone()
        self.answer(200, {"ok": bool(row and row[0])})

    def do_POST(self):
        if urlsplit(self.path).path != "/cashapi/sync":
            return self.answer(404, {"ok": False})
        try:
            d = json.loads(self.rfile.read(int(self.headers.get("Content-Length", 0))))
            v = (int(d["id_clinic"]), d["dt_date"], d["med"], int(d["vers"]), int(d["nb_soins"]), int(d["new_pat"]))
        except (KeyError, ValueError, TypeError):
            return self.answer(400, {"ok": False})
        with db() as c, c.cursor() as cur:
            cur.execute("INSERT INTO cash_sync (id_clinic, dt_date, med, vers, nb_soins, new_pat) "
                        "VALUES (%s, %s, %s, %s, %s, %s) ON DUPLICATE KEY UPDATE vers=VALUES(vers), "
                        "nb_soins=VALUES(nb_soins), new_pat=VALUES(new_pat)", v)
        self.answer(200, {"ok": True})

certs = sys.argv[1]
ctx = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
ctx.load_cert_chain(certs + "/server.crt", certs + "/server.key")
srv = ThreadingHTTPServer(("127.0.0.1", 443), Handler)
srv.socket = ctx.wrap_socket(srv.socket, server_side=True)
srv.serve_forever()

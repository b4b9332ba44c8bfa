# Stand-in for the remote dental AI server (not the service's own code): only the call Fennedex makes.
#   POST /analyze {"image": base64 of a PNG/JPEG/BMP radiograph} -> {"success": true, "result": {...}} in the
#   shape DentalAI.CompteRenduDentaire reads, or {"success": false, "error": ...} when the body holds no image.
# The report is computed from the image: its width is cut into 16 teeth per arch (upper half 18..28, lower half
# 48..38) and each tooth's cell is compared with the whole image (mean m, spread s):
#   cell darker -> absent; brighter -> crown, brighter still -> implant; 3+ crowns/implants in a row -> bridge;
#   pixels far darker than the image in the crown part -> caries (deep when many), in the apical third -> abscess
#   (urgent); a far darker column -> fissure; a far brighter column -> root filling (devitalised).
# Listens on 127.0.0.1:5001 (plain HTTP). Needs Debian python3-pil.
import base64, binascii, io, json, sys
from http.server import BaseHTTPRequestHandler, ThreadingHTTPServer
from PIL import Image, ImageStat, UnidentifiedImageError

TEETH = [[18, 17, 16, 15, 14, 13, 12, 11, 21, 22, 23, 24, 25, 26, 27, 28],
         [48, 47, 46, 45, 44, 43, 42, 41, 31, 32, 33, 34, 35, 36, 37, 38]]

def mean(img):
    return ImageStat.Stat(img).mean[0]

def analyse(img):
    img = img.convert("L")
    img.thumbnail((640, 640))
    st = ImageStat.Stat(img)
    m, s = st.mean[0], max(st.stddev[0], 8.0)
    w, h = img.size
    r = {k: [] for k in ("dents_absentes", "dents_fissurees", "dents_devitalisees", "implants", "couronnes",
                         "bridges", "urgences", "caries", "abces")}
    for row, teeth in enumerate(TEETH):
        run = []
        for i, dent in enumerate(teeth + [None]):
            if dent is not None:
                box = (i * w // 16, row * h // 2, (i + 1) * w // 16, (row + 1) * h // 2)
                cell = img.crop(box)
                z = (mean(cell) - m) / s
                if z > 1.5:
                    r["implants"].append(str(dent))
                elif z > 0.5:
                    r["couronnes"].append(str(dent))
                if z > 0.5:
                    run.append(dent)
                    continue
            if len(run) >= 3:
                r["bridges"].append("%d-%d" % (run[0], run[-1]))
            run = []
            if dent is None:
                break
            if z < -0.8:
                r["dents_absentes"].append(str(dent))
                continue
            dark = cell.point(lambda v: 255 if v < m - 1.2 * s else 0)   # pixels much darker than the image
            ch = cell.size[1]
            apex = (0, 0, cell.size[0], ch // 3) if row == 0 else (0, ch - ch // 3, cell.size[0], ch)
            crown = (0, ch // 3, cell.size[0], ch) if row == 0 else (0, 0, cell.size[0], ch - ch // 3)
            spot = mean(dark.crop(crown)) / 255
            if spot > 0.005:
                r["caries"].append({"dent": str(dent), "severite": "profonde" if spot > 0.03 else "superficielle"})
            if mean(dark.crop(apex)) / 255 > 0.2:
                r["abces"].append({"dent": str(dent), "description": "Zone radio-claire périapicale"})
                r["urgences"].append("Abcès dent %d : drainage et traitement endodontique" % dent)
            cols = list(cell.resize((cell.size[0], 1), Image.BOX).getdata())
            if min(cols) < m - 1.2 * s:
                r["dents_fissurees"].append(str(dent))
            if max(cols) > mean(cell) + 1.2 * s:
                r["dents_devitalisees"].append(str(dent))
    n = sum(len(v) for v in r.values())
    r["observations"] = "Image %dx%d, luminosité moyenne %.0f/255, contraste %.0f : %d élément(s) relevé(s)." % (
        w, h, m, st.stddev[0], n)
    return r

class Handler(BaseHTTPRequestHandler):
    def answer(self, code, obj):
        body = json.dumps(obj, ensure_ascii=False).encode()
        self.send_response(code)
        self.send_header("Content-Type", "application/json; charset=utf-8")
        self.send_header("Content-Length", str(len(body)))
        self.end_headers()
        self.wfile.write(body)

    def do_POST(self):
        if self.path != "/analyze":
            return self.answer(404, {"success": False, "error": "not found"})
        try:
            data = json.loads(self.rfile.read(int(self.headers.get("Content-Length", 0))))
            img = Image.open(io.BytesIO(base64.b64decode(data["image"], validate=True)))
            img.load()
        except (ValueError, KeyError, TypeError, binascii.Error, UnidentifiedImageError, OSError) as e:
            return self.answer(400, {"success": False, "error": "image illisible (%s)" % e.__class__.__name__})
        self.answer(200, {"success": True, "result": analyse(img)})

if __name__ == "__main__":
    ThreadingHTTPServer((sys.argv[1] if len(sys.argv) > 1 else "127.0.0.1", 5001), Handler).serve_forever()

/* Stand-in for the Windows DLL functions Fennedex declares (kernel32, user32, mpr; not Microsoft's code):
   only the members Fennedex calls. Mapped by <dllmap> in Fennedex.exe.config. Strings are UTF-8 (Mono marshals
   Ansi so); the INI file is read and written whole, lines end in CRLF, a leading UTF-8 BOM is kept. */
#include <X11/Xlib.h>
#include <unistd.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *fix_path(const char *p) {
    char *s = strdup(p), *c;
    for (c = s; *c; c++) if (*c == '\\') *c = '/';
    return s;
}

/* Whole file as NUL-terminated text, BOM skipped (*bom set); NULL if unreadable. */
static char *load(const char *file, int *bom) {
    char *path = fix_path(file), *buf;
    FILE *f = fopen(path, "rb");
    long n;
    free(path);
    *bom = 0;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END); n = ftell(f); fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    n = (long)fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    while (n >= 3 && memcmp(buf, "\xEF\xBB\xBF", 3) == 0) { *bom = 1; n -= 3; memmove(buf, buf + 3, n + 1); }
    return buf;
}

/* Trims a line in place: returns its start, cuts spaces and the CR at its end. */
static char *trim(char *s) {
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Section name of a "[name]" line (copied into out), or 0. */
static int section_of(const char *line, char *out, size_t n) {
    char tmp[1024], *t, *e;
    snprintf(tmp, sizeof tmp, "%s", line);
    t = trim(tmp);
    if (*t != '[' || !(e = strchr(t, ']'))) return 0;
    *e = 0;
    snprintf(out, n, "%s", trim(t + 1));
    return 1;
}

/* Key of a "key=value" line (copied into key), value start returned, or NULL. */
static const char *key_of(const char *line, char *key, size_t n) {
    char tmp[1024], *t, *eq;
    snprintf(tmp, sizeof tmp, "%s", line);
    if (!(eq = strchr(tmp, '='))) return NULL;
    *eq = 0;
    t = trim(tmp);
    snprintf(key, n, "%s", t);
    return strchr(line, '=') + 1;
}

/* Copies at most size-1 bytes of src, not cutting a UTF-8 character; returns the characters copied. */
static int put(char *dst, int size, const char *src, int len) {
    int i, chars = 0;
    if (size <= 0) return 0;
    if (len > size - 1) { len = size - 1; while (len > 0 && ((unsigned char)src[len] & 0xC0) == 0x80) len--; }
    memcpy(dst, src, len);
    dst[len] = 0;
    for (i = 0; i < len; i++) if (((unsigned char)src[i] & 0xC0) != 0x80) chars++;
    return chars;
}

/* Appends name plus NUL to a double-NUL list (section or key names). */
static void add_name(char *dst, int size, int *pos, const char *name) {
    int len = (int)strlen(name);
    if (*pos + len + 2 > size) return;
    memcpy(dst + *pos, name, len + 1);
    *pos += len + 1;
    dst[*pos] = 0;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *ret, int size,
                            const char *file) {
    int bom, in = 0, pos = 0;
    char *buf, *line, *next, name[1024];
    const char *val;
    if (!ret || size <= 0) return 0;
    ret[0] = 0;
    if (size > 1) ret[1] = 0;
    buf = file ? load(file, &bom) : NULL;
    for (line = buf; line && *line; line = next) {
        next = strchr(line, '\n');
        if (next) *next++ = 0; else next = line + strlen(line);
        if (section_of(line, name, sizeof name)) {
            in = app && strcasecmp(name, app) == 0;
            if (!app) add_name(ret, size, &pos, name);
        } else if (in && (val = key_of(line, name, sizeof name))) {
            char v[4096];
            if (!key) { add_name(ret, size, &pos, name); continue; }
            if (strcasecmp(name, key)) continue;
            snprintf(v, sizeof v, "%s", val);
            val = trim(v);
            pos = put(ret, size, val, (int)strlen(val));
            free(buf);
            return pos;
        }
    }
    free(buf);
    if (!app || !key) return pos;
    {
        char d[4096];
        snprintf(d, sizeof d, "%s", def ? def : "");
        val = trim(d);
        return put(ret, size, val, (int)strlen(val));
    }
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file) {
    int bom, in = 0, done = 0, seen = 0;
    char *buf, *line, *next, *path, name[1024];
    FILE *f;
    if (!app || !file) return 0;
    buf = load(file, &bom);
    if (!buf) { buf = strdup(""); bom = 0; }
    path = fix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(buf); return 0; }
    if (bom) fputs("\xEF\xBB\xBF", f);
    for (line = buf; *line; line = next) {
        char *cr;
        next = strchr(line, '\n');
        if (next) *next++ = 0; else next = line + strlen(line);
        if ((cr = strchr(line, '\r'))) *cr = 0;
        if (section_of(line, name, sizeof name)) {
            if (in && !done && key && value) { fprintf(f, "%s=%s\r\n", key, value); done = 1; }
            in = strcasecmp(name, app) == 0;
            if (in) seen = 1;
            if (in && !key) continue;            /* null key: the whole section goes */
        } else if (in) {
            if (!key) continue;
            if (key_of(line, name, sizeof name) && strcasecmp(name, key) == 0) {
                if (value && !done) fprintf(f, "%s=%s\r\n", key, value);
                done = 1;                          /* null value: the key goes */
                continue;
            }
        }
        fprintf(f, "%s\r\n", line);
    }
    if (key && value && !done) {
        if (!seen) fprintf(f, "[%s]\r\n", app);   /* else the section is the last one */
        fprintf(f, "%s=%s\r\n", key, value);
    }
    fclose(f);
    free(buf);
    return 1;
}

/* user32: the window drag of FrmAddRDV. ReleaseCapture has nothing to release here (X11 ends the grab itself). */
int ReleaseCapture(void) { return 1; }
/* SendMessage(hwnd, WM_NCLBUTTONDOWN, HTCAPTION): the form is dragged by its caption. Under Mono the handle is an X11
   window: its top-level window follows the pointer until the left button is released. Other messages: 0. */
static int ignore_x_error(Display *d, XErrorEvent *e) { (void)d; (void)e; return 0; }
int SendMessage(void *hwnd, int msg, int wparam, int lparam) {
    (void)lparam;
    if (msg != 0xA1 || wparam != 2) return 0;
    Display *d = XOpenDisplay(NULL);
    if (!d) return 0;
    XSetErrorHandler(ignore_x_error);
    Window w = (Window)hwnd, root, parent, *kids, c;
    unsigned n, mask;
    while (XQueryTree(d, w, &root, &parent, &kids, &n)) {
        if (kids) XFree(kids);
        if (parent == root) break;
        w = parent;
    }
    XWindowAttributes a;
    int px, py, sx, sy, wx, wy;
    if (XGetWindowAttributes(d, w, &a) && XQueryPointer(d, root, &root, &c, &sx, &sy, &wx, &wy, &mask))
        while (XQueryPointer(d, root, &root, &c, &px, &py, &wx, &wy, &mask) && (mask & Button1Mask)) {
            XMoveWindow(d, w, a.x + px - sx, a.y + py - sy);
            XFlush(d);
            usleep(10000);
        }
    XCloseDisplay(d);
    return 0;
}

/* mpr: network share connections. The share is a local folder here (MONO_IOMAP maps \\Server\Fennedex):
   report NO_ERROR (0). */
int WNetAddConnection2(void *res, const char *pwd, const char *user, unsigned flags) {
    (void)res; (void)pwd; (void)user; (void)flags; return 0;
}
int WNetCancelConnection2(const char *name, unsigned flags, int force) {
    (void)name; (void)flags; (void)force; return 0;
}

/*
 * win32stub.c - stand-in for the kernel32 and user32 calls AutoBlog makes,
 * for running it under Mono on Linux (see src/App.config, which maps
 * "kernel32" and "user32.dll" to libwin32stub.so through <dllmap>).
 *
 *   kernel32: GetPrivateProfileStringA, WritePrivateProfileStringA
 *             Real work on Windows-style INI files. Strings are bytes
 *             (Mono marshals Ansi strings as UTF-8; the INI files are UTF-8).
 *   user32:   PeekMessage, DispatchMessage, ShowWindow, SetForegroundWindow
 *             Plain stand-ins: there is no Win32 message queue or window
 *             manager here. PeekMessage reports no message waiting,
 *             DispatchMessage returns 0, ShowWindow and SetForegroundWindow
 *             report success.
 *
 * Build: gcc -shared -fPIC -Wall -o libwin32stub.so win32stub.c
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define EXPORT __attribute__((visibility("default")))

/* ---------- user32 stand-ins ---------- */

EXPORT int PeekMessage(void *msg, void *hwnd, unsigned lo, unsigned hi, unsigned rm)
{ (void)msg; (void)hwnd; (void)lo; (void)hi; (void)rm; return 0; }

EXPORT long DispatchMessage(const void *msg) { (void)msg; return 0; }

EXPORT int ShowWindow(void *hwnd, int cmd) { (void)hwnd; (void)cmd; return 1; }
EXPORT int SetForegroundWindow(void *hwnd) { (void)hwnd; return 1; }

/* ---------- INI file helpers ---------- */

enum { L_OTHER, L_SECTION, L_KEY };

typedef struct {
    size_t start, len, eol;          /* offsets into the file buffer */
    int kind;
    const char *name; size_t nlen;   /* section or key name, trimmed */
    const char *val;  size_t vlen;   /* value, trimmed (L_KEY only) */
} Line;

typedef struct { char *data; size_t size; Line *lines; size_t n; } Ini;

static int is_ws(char c) { return c == ' ' || c == '\t' || c == '\r' || c == '\n'; }

static void trim(const char **s, size_t *n)
{
    while (*n && is_ws(**s)) { (*s)++; (*n)--; }
    while (*n && is_ws((*s)[*n - 1])) (*n)--;
}

static int name_eq(const char *a, size_t alen, const char *b)
{
    return strlen(b) == alen && strncasecmp(a, b, alen) == 0;
}

static void ini_free(Ini *ini) { free(ini->data); free(ini->lines); }

/* Returns 1 if read (or file missing: empty), 0 on other errors. */
static int ini_load(Ini *ini, const char *path)
{
    FILE *f;
    long sz;
    size_t pos, cap = 0;

    memset(ini, 0, sizeof *ini);
    f = fopen(path, "rb");
    if (!f)
        return 1;
    if (fseek(f, 0, SEEK_END) != 0 || (sz = ftell(f)) < 0 || fseek(f, 0, SEEK_SET) != 0) {
        fclose(f);
        return 0;
    }
    ini->data = malloc((size_t)sz + 1);
    if (!ini->data || fread(ini->data, 1, (size_t)sz, f) != (size_t)sz) {
        fclose(f);
        free(ini->data);
        ini->data = NULL;
        return 0;
    }
    fclose(f);
    ini->size = (size_t)sz;
    ini->data[sz] = '\0';

    for (pos = 0; pos < ini->size; ) {
        Line *l;
        const char *p, *q, *eq;
        size_t n, end = pos;

        while (end < ini->size && ini->data[end] != '\n') end++;
        if (ini->n == cap) {
            Line *nl = realloc(ini->lines, (cap = cap ? cap * 2 : 32) * sizeof *nl);
            if (!nl) { ini_free(ini); memset(ini, 0, sizeof *ini); return 0; }
            ini->lines = nl;
        }
        l = &ini->lines[ini->n++];
        memset(l, 0, sizeof *l);
        l->start = pos;
        l->eol = end < ini->size ? 1 : 0;
        l->len = end - pos;
        if (l->len && ini->data[end - 1] == '\r') { l->len--; l->eol++; }

        p = ini->data + pos;
        n = l->len;
        trim(&p, &n);
        if (n && *p == '[') {
            l->kind = L_SECTION;
            l->name = p + 1;
            q = memchr(p + 1, ']', n - 1);
            l->nlen = q ? (size_t)(q - p - 1) : n - 1;
            trim(&l->name, &l->nlen);
        } else if (n && *p != ';' && *p != '#' && (eq = memchr(p, '=', n)) != NULL) {
            l->kind = L_KEY;
            l->name = p; l->nlen = (size_t)(eq - p);
            l->val = eq + 1; l->vlen = n - l->nlen - 1;
            trim(&l->name, &l->nlen);
            trim(&l->val, &l->vlen);
        }
        pos = end < ini->size ? end + 1 : end;
    }
    return 1;
}

/* Index of the header line of the first matching section, or -1. */
static long find_section(const Ini *ini, const char *sec)
{
    size_t i;
    for (i = 0; i < ini->n; i++)
        if (ini->lines[i].kind == L_SECTION && name_eq(ini->lines[i].name, ini->lines[i].nlen, sec))
            return (long)i;
    return -1;
}

/* Index just past the last line of the section starting at header s. */
static size_t section_end(const Ini *ini, size_t s)
{
    size_t i;
    for (i = s + 1; i < ini->n && ini->lines[i].kind != L_SECTION; i++)
        ;
    return i;
}

static long find_key(const Ini *ini, size_t s, size_t e, const char *key)
{
    size_t i;
    for (i = s + 1; i < e; i++)
        if (ini->lines[i].kind == L_KEY && name_eq(ini->lines[i].name, ini->lines[i].nlen, key))
            return (long)i;
    return -1;
}

/* Copy n bytes into out (size sz), never splitting a UTF-8 character. */
static unsigned copy_str(char *out, unsigned sz, const char *s, size_t n)
{
    if (sz == 0) return 0;
    if (n > sz - 1) {
        n = sz - 1;
        while (n && ((unsigned char)s[n] & 0xC0) == 0x80) n--;
    }
    memcpy(out, s, n);
    out[n] = '\0';
    return (unsigned)n;
}

/* ---------- kernel32: GetPrivateProfileStringA ---------- */

EXPORT unsigned GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                         char *out, unsigned size, const char *file)
{
    Ini ini;
    unsigned used = 0;
    long s, k;

    if (!out || size == 0) return 0;
    if (!def) def = "";
    out[0] = '\0';

    if (!file || !ini_load(&ini, file))
        memset(&ini, 0, sizeof ini);     /* unreadable: behave as if empty */
    s = find_section(&ini, section);
    k = s < 0 ? -1 : find_key(&ini, (size_t)s, section_end(&ini, (size_t)s), key);
    if (k >= 0) {
        used = copy_str(out, size, ini.lines[k].val, ini.lines[k].vlen);
    } else {
        size_t n = strlen(def);
        while (n && (def[n - 1] == ' ' || def[n - 1] == '\t')) n--;
        used = copy_str(out, size, def, n);
    }
    ini_free(&ini);
    return used;
}

/* ---------- kernel32: WritePrivateProfileStringA ---------- */

static int put(FILE *f, const char *s, size_t n) { return fwrite(s, 1, n, f) == n; }

EXPORT unsigned WritePrivateProfileStringA(const char *section, const char *key,
                                           const char *value, const char *file)
{
    Ini ini;
    FILE *f;
    const char *nl = "\r\n";
    size_t i, e = 0, from = 0, to = 0, at;   /* lines [from,to) are dropped, new text goes at 'at' */
    long s, k = -1;
    int ok = 1, have_new = 0;

    if (!file || !ini_load(&ini, file)) return 0;

    if (ini.n && ini.lines[0].eol == 1) nl = "\n";   /* keep the file's own line ending */
    s = find_section(&ini, section);
    if (s >= 0) {
        e = section_end(&ini, (size_t)s);
        k = find_key(&ini, (size_t)s, e, key);
    }

    at = ini.n;
    if (k >= 0) {                            /* replace the key's line in place */
        from = (size_t)k; to = from + 1; at = from; have_new = 1;
    } else if (s >= 0) {                     /* add key after the section's last non-blank line */
        at = e;
        while (at > (size_t)s + 1 && ini.lines[at - 1].kind == L_OTHER &&
               strspn(ini.data + ini.lines[at - 1].start, " \t\r") >= ini.lines[at - 1].len)
            at--;
        have_new = 1;
    } else {
        have_new = 2;                        /* new section at the end of the file */
    }

    f = fopen(file, "wb");
    if (!f) { ini_free(&ini); return 0; }
    for (i = 0; i <= ini.n && ok; i++) {
        if (i == at && have_new) {
            /* the line before must be terminated before we add text after it */
            if (i > 0 && ini.lines[i - 1].eol == 0 && !(i - 1 >= from && i - 1 < to))
                ok = ok && put(f, nl, strlen(nl));
            if (have_new == 2) {
                ok = ok && put(f, "[", 1) && put(f, section, strlen(section))
                        && put(f, "]", 1) && put(f, nl, strlen(nl));
            }
            ok = ok && put(f, key, strlen(key)) && put(f, "=", 1)
                    && put(f, value, strlen(value)) && put(f, nl, strlen(nl));
        }
        if (i < ini.n && !(i >= from && i < to))
            ok = ok && put(f, ini.data + ini.lines[i].start, ini.lines[i].len + ini.lines[i].eol);
    }
    if (fclose(f) != 0) ok = 0;
    ini_free(&ini);
    return ok ? 1 : 0;
}

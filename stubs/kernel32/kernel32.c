/* Build: gcc -shared -fPIC -O2 -o libkernel32.so kernel32.c
 *
 * A stand-in for the four Windows kernel32 profile functions INIClass calls
 * (Get/WritePrivateProfileStringW/A), since Mono finds no kernel32 on Linux.
 * Mono hands every string over as UTF-8, for the W and the A Declares alike, and copies
 * lpReturnedString back to the managed string afterwards, so W and A share one code path and
 * counts are returned in UTF-16 characters. Files stay in their encoding (UTF-16 LE with BOM,
 * UTF-8 with BOM, or plain bytes); lines are written back with CRLF ends.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

enum { PLAIN, UTF8BOM, UTF16 };

typedef struct {
    char *line;       /* the line without its end */
    int kind;         /* 0 blank, 1 [section], 2 key */
    char *name, *val; /* trimmed section or key name, trimmed value */
    int nlen, vlen;
} Line;

static char *fixpath(const char *file)
{
    char *p = strdup(file);
    for (char *c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *put_utf8(char *o, unsigned c)
{
    if (c < 0x80) *o++ = c;
    else if (c < 0x800) *o++ = 0xC0 | c >> 6, *o++ = 0x80 | (c & 0x3F);
    else if (c < 0x10000) *o++ = 0xE0 | c >> 12, *o++ = 0x80 | (c >> 6 & 0x3F), *o++ = 0x80 | (c & 0x3F);
    else *o++ = 0xF0 | c >> 18, *o++ = 0x80 | (c >> 12 & 0x3F), *o++ = 0x80 | (c >> 6 & 0x3F), *o++ = 0x80 | (c & 0x3F);
    return o;
}

static void put16(FILE *f, unsigned c)
{
    fputc(c & 0xFF, f);
    fputc(c >> 8, f);
}

/* The file's text as UTF-8, or NULL when there is no file; *enc tells how it was stored. */
static char *load(const char *path, int *enc)
{
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    rewind(f);
    unsigned char *raw = malloc(n + 1);
    n = fread(raw, 1, n, f);
    fclose(f);
    raw[n] = 0;
    if (n >= 2 && raw[0] == 0xFF && raw[1] == 0xFE) {
        *enc = UTF16;
        char *text = malloc(n / 2 * 3 + 1), *o = text;
        for (long i = 2; i + 1 < n; i += 2) {
            unsigned c = raw[i] | raw[i + 1] << 8, d;
            if (c >= 0xD800 && c < 0xDC00 && i + 3 < n && (d = raw[i + 2] | raw[i + 3] << 8) >= 0xDC00 && d < 0xE000)
                c = 0x10000 + ((c - 0xD800) << 10) + (d - 0xDC00), i += 2;
            o = put_utf8(o, c);
        }
        *o = 0;
        free(raw);
        return text;
    }
    *enc = PLAIN;
    if (n >= 3 && !memcmp(raw, "\xEF\xBB\xBF", 3)) {
        *enc = UTF8BOM;
        memmove(raw, raw + 3, n - 2);
    }
    return (char *)raw;
}

static int save(const char *path, int enc, const char *text)
{
    FILE *f = fopen(path, "wb");
    if (!f) return 0;
    if (enc == UTF8BOM) fputs("\xEF\xBB\xBF", f);
    if (enc != UTF16) fputs(text, f);
    else {
        put16(f, 0xFEFF);
        for (const unsigned char *p = (const unsigned char *)text; *p;) {
            unsigned c = *p++;
            int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
            if (more) c &= 0x3F >> more;
            while (more-- && (*p & 0xC0) == 0x80) c = c << 6 | (*p++ & 0x3F);
            if (c >= 0x10000) c -= 0x10000, put16(f, 0xD800 | c >> 10), c = 0xDC00 | (c & 0x3FF);
            put16(f, c);
        }
    }
    return fclose(f) == 0;
}

static char *trim(char *s, int *len)
{
    while (*len && isspace((unsigned char)*s)) s++, (*len)--;
    while (*len && isspace((unsigned char)s[*len - 1])) (*len)--;
    return s;
}

/* Splits text into lines in place. */
static int parse(char *text, Line **out)
{
    int n = 0, cap = 16;
    Line *L = malloc(cap * sizeof *L);
    for (char *p = text, *next; *p; p = next) {
        char *e = strchr(p, '\n');
        next = e ? e + 1 : p + strlen(p);
        if (e) *e = 0;
        int len = strlen(p);
        if (len && p[len - 1] == '\r') p[--len] = 0;
        if (n == cap) L = realloc(L, (cap *= 2) * sizeof *L);
        Line *l = &L[n++];
        memset(l, 0, sizeof *l);
        l->line = p;
        char *s = trim(p, &len);
        if (!len) continue;
        if (*s == '[') {
            char *c = memchr(s, ']', len);
            l->kind = 1;
            l->nlen = (c ? c : s + len) - (s + 1);
            l->name = trim(s + 1, &l->nlen);
        } else {
            char *eq = memchr(s, '=', len);
            l->kind = 2;
            l->nlen = eq ? eq - s : len;
            l->name = trim(s, &l->nlen);
            l->val = eq ? eq + 1 : s + len;
            l->vlen = s + len - l->val;
            l->val = trim(l->val, &l->vlen);
        }
    }
    *out = L;
    return n;
}

static int is(const Line *l, int kind, const char *name)
{
    return l->kind == kind && l->nlen == (int)strlen(name) && !strncasecmp(l->name, name, l->nlen);
}

/* Finds the section's header line *s and the line *e after its last line; *s is -1 if missing. */
static void find_section(const Line *L, int n, const char *sec, int *s, int *e)
{
    for (*s = 0; *s < n && !is(&L[*s], 1, sec); (*s)++);
    if (*s == n) *s = -1;
    for (*e = *s + 1; *s >= 0 && *e < n && L[*e].kind != 1; (*e)++);
}

/* Copies len bytes, cut at a UTF-8 character boundary to fit size-1 (size-2 for a list),
 * NUL-terminates (twice for a cut list) and returns the count copied in UTF-16 characters. */
static int copyout(char *buf, int size, const char *src, int len, int list)
{
    if (size < 2) {
        if (size == 1) *buf = 0;
        return 0;
    }
    if (len > size - 1) {
        len = size - 1 - list;
        while (len && (src[len] & 0xC0) == 0x80) len--;
        if (list) buf[len + 1] = 0;
    }
    memcpy(buf, src, len);
    buf[len] = 0;
    int chars = 0;
    for (const unsigned char *p = (const unsigned char *)src; p < (const unsigned char *)src + len; p++)
        chars += (*p & 0xC0) == 0x80 ? 0 : *p >= 0xF0 ? 2 : 1;
    return chars;
}

static int get(const char *sec, const char *key, const char *def, char *buf, int size, const char *file)
{
    char *path = fixpath(file);
    int enc, n = 0, len = 0, s, e;
    char *text = load(path, &enc);
    free(path);
    Line *L = NULL;
    int cap = (text ? strlen(text) : 0) + (def ? strlen(def) : 0) + 2;
    char *out = malloc(cap);
    if (text) n = parse(text, &L);
    if (!sec || !key) { /* section names, or the section's key names, each NUL-terminated */
        if (sec) find_section(L, n, sec, &s, &e);
        else s = -1, e = n;
        for (int i = s + 1; i < e; i++)
            if (L[i].kind == (sec ? 2 : 1)) {
                memcpy(out + len, L[i].name, L[i].nlen);
                len += L[i].nlen;
                out[len++] = 0;
            }
    } else {
        int i = -1;
        find_section(L, n, sec, &s, &e);
        if (s >= 0)
            for (i = s + 1; i < e && !is(&L[i], 2, key); i++);
        if (s >= 0 && i < e) {
            memcpy(out, L[i].val, len = L[i].vlen);
        } else if (def) {
            for (len = strlen(def); len && def[len - 1] == ' '; len--);
            memcpy(out, def, len);
        }
    }
    int r = copyout(buf, size, out, len, !sec || !key);
    free(out);
    free(L);
    free(text);
    return r;
}

static int put(const char *sec, const char *key, const char *val, const char *file)
{
    if (!sec) return 0;
    char *path = fixpath(file), *text, *out = NULL;
    int enc = PLAIN, n = 0, s, e, k = -1, ins = -1;
    size_t olen;
    Line *L = NULL;
    if ((text = load(path, &enc))) n = parse(text, &L);
    find_section(L, n, sec, &s, &e);
    if (s >= 0 && key)
        for (int i = s; i < e; i++) {
            if (k < 0 && is(&L[i], 2, key)) k = i;
            if (L[i].kind) ins = i;
        }
    int ok = 1;
    if (key ? val || k >= 0 : s >= 0) {
        FILE *o = open_memstream(&out, &olen);
        for (int i = 0; i < n; i++) {
            if (!key && i >= s && i < e) continue; /* drop the section */
            if (i == k) {
                if (val) fprintf(o, "%.*s=%s\r\n", L[i].nlen, L[i].name, val);
                continue;
            }
            fprintf(o, "%s\r\n", L[i].line);
            if (i == ins && k < 0) fprintf(o, "%s=%s\r\n", key, val);
        }
        if (s < 0) fprintf(o, "[%s]\r\n%s=%s\r\n", sec, key, val);
        fclose(o);
        ok = save(path, enc, out);
    }
    free(out);
    free(L);
    free(text);
    free(path);
    return ok;
}

int GetPrivateProfileStringW(const char *sec, const char *key, const char *def, char *buf, int size, const char *file)
{
    return get(sec, key, def, buf, size, file);
}

int GetPrivateProfileStringA(const char *sec, const char *key, const char *def, char *buf, int size, const char *file)
{
    return get(sec, key, def, buf, size, file);
}

int WritePrivateProfileStringW(const char *sec, const char *key, const char *val, const char *file)
{
    return put(sec, key, val, file);
}

int WritePrivateProfileStringA(const char *sec, const char *key, const char *val, const char *file)
{
    return put(sec, key, val, file);
}

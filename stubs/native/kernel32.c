/* Stand-in for the two kernel32.dll calls velriDex makes (GetPrivateProfileString and
   WritePrivateProfileString, declared in mdlClass.IniCommands and mdlComune), for Mono on Linux,
   where kernel32.dll does not exist. App.config maps kernel32.dll to this libkernel32.so.
   It reads and writes INI files for real: sections and keys match without regard to letter case,
   a missing key gives the default, new keys go at the end of their section, new sections at the
   end of the file, a missing file is created, and backslashes in the path are read as '/'.
   Mono passes the strings of a "Declare Auto" as UTF-8 buffers and copies the returned buffer
   back into the caller's String, so sizes and the count returned are in UTF-16 characters. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { const char *s, *e; } span;

static span trim(const char *s, const char *e)
{
    while (s < e && isspace((unsigned char)*s)) s++;
    while (e > s && isspace((unsigned char)e[-1])) e--;
    span t = { s, e };
    return t;
}

static int same(span a, const char *b)
{
    span t = trim(b, b + strlen(b));
    size_t n = (size_t)(t.e - t.s);
    return (size_t)(a.e - a.s) == n && strncasecmp(a.s, t.s, n) == 0;
}

static char *unix_path(const char *file)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* The whole file, NUL-terminated, or an empty buffer when it cannot be read. */
static char *load(const char *file, size_t *len)
{
    char *path = unix_path(file), *buf = NULL;
    FILE *f = fopen(path, "rb");
    *len = 0;
    if (f) {
        fseek(f, 0, SEEK_END);
        long n = ftell(f);
        fseek(f, 0, SEEK_SET);
        buf = malloc(n > 0 ? (size_t)n + 1 : 1);
        *len = n > 0 ? fread(buf, 1, (size_t)n, f) : 0;
        fclose(f);
    } else buf = malloc(1);
    buf[*len] = 0;
    free(path);
    return buf;
}

/* Looks for section app and its key. Returns 0 when the section is missing, 1 when only the
   section is there, 2 when the key is there too. hdr is where the section's header line starts,
   ins is just after its last non-blank line, end where the next section starts; ks / ke are
   the key line's start and the start of the line after it, val the key's value. */
static int find(const char *buf, size_t len, const char *app, const char *key,
                size_t *hdr, size_t *ins, size_t *end, size_t *ks, size_t *ke, span *val)
{
    size_t p = 0;
    int in = 0;
    while (p < len) {
        size_t s = p, e = p, next;
        while (e < len && buf[e] != '\n') e++;
        next = e < len ? e + 1 : len;
        span t = trim(buf + s, buf + e);
        if (t.s < t.e && *t.s == '[') {
            if (in) break;
            const char *r = memchr(t.s, ']', (size_t)(t.e - t.s));
            if (same(trim(t.s + 1, r ? r : t.e), app)) { in = 1; *hdr = s; *ins = next; }
        } else if (in && t.s < t.e) {
            const char *q = memchr(t.s, '=', (size_t)(t.e - t.s));
            *ins = next;
            if (key && q && same(trim(t.s, q), key)) {
                *ks = s; *ke = next; *val = trim(q + 1, t.e);
                return 2;
            }
        }
        p = next;
    }
    *end = p;
    return in;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def,
                            char *out, int size, const char *file)
{
    size_t len = 0, hdr, ins, end, ks, ke, cap, i = 0;
    int n = 0;
    char *buf = NULL;
    span v;
    if (!out || size <= 0) return 0;
    /* The buffer holds at least size bytes, or the caller's own text if that is longer. */
    cap = strlen(out);
    if (cap < (size_t)size - 1) cap = (size_t)size - 1;
    if (!def) def = "";
    v = trim(def, def + strlen(def));
    if (app && key && file) {
        buf = load(file, &len);
        if (find(buf, len, app, key, &hdr, &ins, &end, &ks, &ke, &v) == 2 && v.e - v.s >= 2 &&
            (*v.s == '"' || *v.s == '\'') && v.e[-1] == *v.s) {
            v.s++; v.e--;
        }
    }
    /* Cut to size - 1 characters without splitting a UTF-8 sequence. */
    while (v.s + i < v.e) {
        unsigned char c = (unsigned char)v.s[i];
        size_t l = c >= 0xF0 ? 4 : c >= 0xE0 ? 3 : c >= 0xC0 ? 2 : 1;
        int u = l == 4 ? 2 : 1;
        if (v.s + i + l > v.e || i + l > cap || n + u > size - 1) break;
        i += l;
        n += u;
    }
    memmove(out, v.s, i);
    out[i] = 0;
    free(buf);
    return n;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    size_t len, hdr = 0, ins = 0, end = 0, ks = 0, ke = 0, cut_s, cut_e;
    span v;
    char *buf, *line, *path;
    const char *nl = "";
    FILE *f;
    int found;
    if (!app || !file) return 0;
    buf = load(file, &len);
    found = find(buf, len, app, key, &hdr, &ins, &end, &ks, &ke, &v);
    line = malloc(strlen(app) + (key ? strlen(key) : 0) + (value ? strlen(value) : 0) + (ke - ks) + 16);
    line[0] = 0;
    if (!key) {                           /* no key: the section goes */
        cut_s = found ? hdr : len; cut_e = found ? end : len;
    } else if (found == 2) {              /* the key's line gets the new value, or goes without one */
        cut_s = ks; cut_e = ke;
        if (value) sprintf(line, "%.*s=%s%s", (int)(strchr(buf + ks, '=') - buf - ks), buf + ks, value,
                           buf[ke - 1] == '\n' ? "\r\n" : "");
    } else {                              /* a new key at the end of its section, or a new section */
        cut_s = cut_e = found ? ins : len;
        if (cut_s > 0 && buf[cut_s - 1] != '\n') nl = "\r\n";
        if (value && found) sprintf(line, "%s%s=%s\r\n", nl, key, value);
        else if (value) sprintf(line, "%s[%s]\r\n%s=%s\r\n", nl, app, key, value);
    }
    path = unix_path(file);
    f = fopen(path, "wb");
    if (f) {
        fwrite(buf, 1, cut_s, f);
        fputs(line, f);
        fwrite(buf + cut_e, 1, len - cut_e, f);
        fclose(f);
    }
    free(path);
    free(line);
    free(buf);
    return f != NULL;
}

/* The names Mono may look for with an ANSI (UTF-8) character set. */
int GetPrivateProfileStringA(const char *, const char *, const char *, char *, int, const char *)
    __attribute__((alias("GetPrivateProfileString")));
int WritePrivateProfileStringA(const char *, const char *, const char *, const char *)
    __attribute__((alias("WritePrivateProfileString")));

/* Stand-in for Windows' kernel32, which can't be had here: just the three profile calls that
 * Form1 declares (GetPrivateProfileIntA, GetPrivateProfileStringA, WritePrivateProfileStringA).
 * The build makes it into libkernel32.so beside the program, where Mono finds it for
 * Lib "kernel32". It reads and writes real ini files as Windows does: sections and keys match
 * without regard to case, values are trimmed, the default stands for a missing file, section or
 * key, and '\' in a path is a separator. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Reads the whole file into a new string, or gives NULL when it is missing. */
static char *load(const char *name, char *path, size_t size)
{
    size_t i, n;
    FILE *f;
    char *text;

    for (i = 0; name[i] && i < size - 1; i++)
        path[i] = name[i] == '\\' ? '/' : name[i];
    path[i] = 0;
    if (!(f = fopen(path, "rb")))
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    text = malloc(n + 1);
    text[fread(text, 1, n, f)] = 0;
    fclose(f);
    return text;
}

static void trim(const char **s, const char **e)
{
    while (*s < *e && isspace((unsigned char)**s))
        (*s)++;
    while (*e > *s && isspace((unsigned char)(*e)[-1]))
        (*e)--;
}

static int same(const char *s, const char *e, const char *name)
{
    return (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* Where a key stands in the text: its line [line, end) and value [val, val_end); or, when it
 * is missing but its section is there, tail: just past the section's last line. */
struct place {
    const char *line, *end, *val, *val_end, *tail;
};

static struct place find(const char *text, const char *app, const char *key)
{
    struct place p = {0};
    const char *ls, *le, *s, *e, *eq;
    int in = 0;

    for (ls = text; *ls; ls = *le ? le + 1 : le) {
        le = strchr(ls, '\n');
        if (!le)
            le = ls + strlen(ls);
        s = ls;
        e = le;
        trim(&s, &e);
        if (s < e && *s == '[') {
            eq = memchr(s, ']', e - s);
            s++;
            e = eq ? eq : e;
            trim(&s, &e);
            in = same(s, e, app);
        } else if (in && s < e) {
            eq = memchr(s, '=', e - s);
            if (eq) {
                const char *k = s, *ke = eq;
                trim(&k, &ke);
                if (same(k, ke, key)) {
                    p.line = ls;
                    p.end = le > ls && le[-1] == '\r' ? le - 1 : le;
                    p.val = eq + 1;
                    p.val_end = e;
                    trim(&p.val, &p.val_end);
                    return p;
                }
            }
        }
        if (in && s < e)
            p.tail = *le ? le + 1 : le;
    }
    return p;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf,
                             int size, const char *file)
{
    char path[4096];
    char *text = load(file, path, sizeof path);
    struct place p = {0};
    const char *v = def ? def : "", *ve = v + strlen(v);
    int n;

    if (text)
        p = find(text, app, key);
    if (p.line) {
        v = p.val;
        ve = p.val_end;
    } else {
        trim(&v, &ve);
    }
    n = ve - v;
    if (size <= 0)
        n = 0;
    else if (n > size - 1)
        n = size - 1;
    if (size > 0) {
        memcpy(buf, v, n);
        buf[n] = 0;
    }
    free(text);
    return n;
}

int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file)
{
    char value[64];

    if (GetPrivateProfileStringA(app, key, "", value, sizeof value, file) == 0)
        return def;
    return (int)strtol(value, NULL, 10);
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value,
                               const char *file)
{
    char path[4096];
    char *text = load(file, path, sizeof path);
    struct place p;
    const char *cut, *rest;
    FILE *f;

    if (!text)
        text = calloc(1, 1);
    p = find(text, app, key);
    if (!(f = fopen(path, "wb"))) {
        free(text);
        return 0;
    }
    cut = p.line ? p.line : p.tail ? p.tail : text + strlen(text);
    rest = p.line ? p.end : cut;
    fwrite(text, 1, cut - text, f);
    if (cut > text && cut[-1] != '\n')
        fputs("\r\n", f);
    if (!p.line && !p.tail)
        fprintf(f, "[%s]\r\n", app);
    fprintf(f, "%s=%s%s", key, value, p.line ? "" : "\r\n");
    fputs(rest, f);
    free(text);
    return fclose(f) == 0;
}

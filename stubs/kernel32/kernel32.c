/* Stand-in for the Windows kernel32 calls that the programs declare: the INI file calls
   GetPrivateProfileStringA, WritePrivateProfileStringA, GetPrivateProfileSectionA, and
   GetTickCount, with Windows' semantics (a missing file, section or key gives the default;
   writing creates the file and the section; a NULL key deletes the section, a NULL value the key).
   The build compiles it into the run folder as libkernel32.so, where Mono finds "kernel32". */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>

/* A Windows path: backslashes become slashes, as MONO_IOMAP=all does for the managed code. */
static char *unix_path(const char *file)
{
    char *path = strdup(file), *c;
    for (c = path; *c; c++)
        if (*c == '\\') *c = '/';
    return path;
}

/* The whole file as one string, or NULL when it can't be read. */
static char *load(const char *file)
{
    char *path = unix_path(file), *text = NULL;
    FILE *f = fopen(path, "rb");
    long len;
    free(path);
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    len = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(len + 1);
    text[fread(text, 1, len, f)] = 0;
    fclose(f);
    return text;
}

static const char *skip_blanks(const char *a, const char *b)
{
    while (a < b && isspace((unsigned char)*a)) a++;
    return a;
}

static const char *trim_end(const char *a, const char *b)
{
    while (b > a && isspace((unsigned char)b[-1])) b--;
    return b;
}

static int same(const char *a, const char *b, const char *name)
{
    return strlen(name) == (size_t)(b - a) && strncasecmp(a, name, b - a) == 0;
}

/* Where a section and a key stand in the text (offsets; -1 when missing). The first section of
   that name counts; ins is the end of its last non-blank line, where a new key goes. */
struct place {
    long sec, body, sec_end, ins, line, line_end;
    const char *val, *val_end;
};

static void find(const char *text, const char *app, const char *key, struct place *at)
{
    const char *p = text;
    int inside = 0;
    at->sec = at->line = -1;
    at->body = at->sec_end = 0;
    while (*p) {
        const char *ls = p, *le = strchr(p, '\n'), *next, *a, *b, *c;
        if (!le) le = p + strlen(p), next = le; else next = le + 1;
        a = skip_blanks(ls, le);
        b = trim_end(a, le);
        if (a < b && *a == '[') {
            if (inside) at->sec_end = ls - text;
            inside = 0;
            c = memchr(a, ']', b - a);
            if (c && at->sec < 0 && same(a + 1, c, app)) {
                inside = 1;
                at->sec = ls - text;
                at->body = at->ins = next - text;
            }
        } else if (inside && a < b) {
            at->ins = next - text;
            c = memchr(a, '=', b - a);
            if (key && c && at->line < 0 && same(a, trim_end(a, c), key)) {
                at->line = ls - text;
                at->line_end = next - text;
                at->val = skip_blanks(c + 1, b);
                at->val_end = b;
            }
        }
        p = next;
    }
    if (inside) at->sec_end = p - text;
}

/* Mono passes each VB "ByVal String" of a Declare as a UTF-8 copy and, after the call, reads
   back into the string as many bytes as it had characters, throwing where that cut splits a
   character. So counts given back are in characters, a value is never cut inside a character, and
   fit() blanks the split character of an argument's copy (the caller's string only gets the
   shortened copy back, as it does for any non-ASCII text). */
#define INSIDE(c) (((unsigned char)(c) & 0xC0) == 0x80)

static unsigned int characters(const char *a, size_t len)
{
    unsigned int n = 0;
    while (len--) n += !INSIDE(*a++);
    return n;
}

static void fit(char *arg)
{
    size_t cut, i;
    if (!arg) return;
    cut = characters(arg, strlen(arg));
    for (i = cut; i > 0 && INSIDE(arg[i]); i--);
    memset(arg + i, ' ', cut - i);
}

/* Copies at most size - 1 bytes and a NUL; returns the count of characters copied. */
static unsigned int give(char *buf, unsigned int size, const char *a, size_t len)
{
    if (size == 0) return 0;
    if (len > size - 1)
        for (len = size - 1; len > 0 && INSIDE(a[len]); len--);
    memcpy(buf, a, len);
    buf[len] = 0;
    return characters(a, len);
}

unsigned int GetPrivateProfileStringA(char *app, char *key, char *def, char *buf, unsigned int size,
                                      char *file)
{
    char *text = app && key && file ? load(file) : NULL;
    struct place at;
    unsigned int n;
    const char *a = def ? def : "", *b = trim_end(a, a + strlen(a));
    if (text) {
        find(text, app, key, &at);
        if (at.line >= 0) {
            a = at.val, b = at.val_end;
            if (b - a >= 2 && (*a == '"' || *a == '\'') && b[-1] == *a) a++, b--;
        }
    }
    n = give(buf, size, a, b - a);
    free(text);
    fit(app), fit(key), fit(def), fit(file);
    return n;
}

static int written(int ok, char *app, char *key, char *value, char *file)
{
    fit(app), fit(key), fit(value), fit(file);
    return ok;
}

int WritePrivateProfileStringA(char *app, char *key, char *value, char *file)
{
    char *text, *path, tmp[4096];
    struct place at;
    size_t len;
    FILE *f;
    int ok;
    if (!app || !file) return written(0, app, key, value, file);
    text = load(file);
    if (!text && (!key || !value)) return written(1, app, key, value, file);
    if (!text) text = strdup("");
    find(text, app, key, &at);
    len = strlen(text);
    /* The new content goes to a file beside the old one, then takes its place: a reader sees
       the old file or the new one, never one half written. */
    path = unix_path(file);
    snprintf(tmp, sizeof tmp, "%s.%d.tmp", path, (int)getpid());
    f = fopen(tmp, "wb");
    if (!f) {
        free(path);
        free(text);
        return written(0, app, key, value, file);
    }
    if (!key || !value) {
        long from = !key ? at.sec : at.line, to = !key ? at.sec_end : at.line_end;
        if (from < 0) from = to = len;
        fwrite(text, 1, from, f);
        fputs(text + to, f);
    } else if (at.line >= 0) {
        fwrite(text, 1, at.line, f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(text + at.line_end, f);
    } else {
        long ins = at.sec >= 0 ? at.ins : (long)len;
        fwrite(text, 1, ins, f);
        if (ins > 0 && text[ins - 1] != '\n') fputs("\r\n", f);
        if (at.sec < 0) fprintf(f, "[%s]\r\n", app);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(text + ins, f);
    }
    ok = fclose(f) == 0 && rename(tmp, path) == 0;
    if (!ok) remove(tmp);
    free(path);
    free(text);
    return written(ok, app, key, value, file);
}

/* The section's lines, each ended by a NUL, and one more NUL at the end. */
unsigned int GetPrivateProfileSectionA(char *app, char *buf, unsigned int size, char *file)
{
    char *text = app && file && size >= 2 ? load(file) : NULL;
    struct place at;
    unsigned int n = 0;
    const char *p;
    if (size < 2) return 0;
    if (text) {
        find(text, app, NULL, &at);
        for (p = text + at.body; at.sec >= 0 && p < text + at.sec_end;) {
            const char *le = memchr(p, '\n', text + at.sec_end - p), *a, *b;
            if (!le) le = text + at.sec_end;
            a = skip_blanks(p, le);
            b = trim_end(a, le);
            p = le + 1;
            if (a == b) continue;
            if (n + (b - a) + 2 > size) {
                /* Too small: Windows cuts the list and returns size - 2. */
                give(buf + n, size - 1 - n, a, b - a);
                buf[size - 1] = 0;
                n = size - 2;
                break;
            }
            memcpy(buf + n, a, b - a);
            n += b - a;
            buf[n++] = 0;
        }
    }
    buf[n] = 0;
    free(text);
    fit(app), fit(file);
    return characters(buf, n);
}

/* Milliseconds since the system started, wrapping like Windows' 32-bit count. */
unsigned long GetTickCount(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (unsigned int)(now.tv_sec * 1000UL + now.tv_nsec / 1000000);
}

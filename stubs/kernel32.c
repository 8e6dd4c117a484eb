/*
 * Stand-in for the three INI functions of Windows' kernel32 that mINI.vb declares
 * (GetPrivateProfileString, GetPrivateProfileInt, WritePrivateProfileString), built as
 * libkernel32.so for Mono, which maps `Lib "kernel32"` to that name through LD_LIBRARY_PATH.
 *
 * Mono passes the strings as UTF-8 and, after the call, rebuilds every string argument from the
 * first N bytes of its buffer, N being that argument's length in characters. So counts are
 * returned in characters, and each argument is left so that its first N bytes end on a whole
 * character (see settle). The arguments so rewritten are copies: mINI's callers pass their own
 * ByVal parameters, and a plain ASCII argument is left exactly as it came.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include "monostr.h"

static char *slurp(const char *file)
{
    char *p = path_of(file);
    FILE *f = fopen(p, "rb");
    free(p);
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *b = malloc(n + 1);
    n = (long)fread(b, 1, n, f);
    b[n] = 0;
    fclose(f);
    return b;
}

static size_t trimmed(const char *s, size_t n, const char **start)
{
    while (n && (*s == ' ' || *s == '\t')) s++, n--;
    while (n && (s[n - 1] == ' ' || s[n - 1] == '\t' || s[n - 1] == '\r')) n--;
    *start = s;
    return n;
}

/* Finds the key in its section: where its line starts and ends, and where its value starts.
 * Without the key, line points where a new key line goes (end of the section), or is NULL when
 * the section is missing too. */
static int find(const char *b, const char *app, const char *key,
                const char **line, const char **end, const char **value)
{
    int in = 0;
    *line = NULL;
    for (const char *p = b; p && *p;) {
        const char *nl = strchr(p, '\n'), *s;
        size_t n = trimmed(p, nl ? (size_t)(nl - p) : strlen(p), &s);
        const char *next = nl ? nl + 1 : p + strlen(p);
        if (n && s[0] == '[') {
            if (in) return 0;
            in = n >= 2 && s[n - 1] == ']' && n - 2 == strlen(app) && !strncasecmp(s + 1, app, n - 2);
            if (in) *line = next;
        } else if (in) {
            const char *eq = memchr(s, '=', n), *k;
            if (eq && trimmed(s, (size_t)(eq - s), &k) == strlen(key) && !strncasecmp(k, key, strlen(key))) {
                *line = p;
                *end = next;
                trimmed(eq + 1, (size_t)(s + n - eq - 1), value);
                return 1;
            }
            if (n) *line = next;
        }
        p = next;
    }
    return 0;
}

int GetPrivateProfileString(char *app, char *key, char *def, char *ret, int size, char *file)
{
    char *b = slurp(file);
    const char *line, *end, *v = def ? def : "";
    size_t n = strlen(v);
    if (b && find(b, app, key, &line, &end, &v)) n = trimmed(v, strcspn(v, "\n"), &v);
    if (size > 0) {
        if (n > (size_t)size - 1) {
            n = (size_t)size - 1;
            while (n > 0 && ((unsigned char)v[n] & 0xC0) == 0x80) n--;
        }
        memmove(ret, v, n);
        ret[n] = 0;
    }
    free(b);
    settle(app), settle(key), settle(def), settle(file);
    return size > 0 ? chars(ret, n) : 0;
}

int GetPrivateProfileInt(char *app, char *key, int def, char *file)
{
    char *b = slurp(file);
    const char *line, *end, *v;
    int r = def;
    if (b && find(b, app, key, &line, &end, &v)) r = atoi(v);
    free(b);
    settle(app), settle(key), settle(file);
    return r;
}

int WritePrivateProfileString(char *app, char *key, char *value, char *file)
{
    char *b = slurp(file), *p = path_of(file);
    const char *line, *end, *v;
    FILE *f;
    if (!b) b = strdup("");
    f = fopen(p, "wb");
    if (f) {
        if (find(b, app, key, &line, &end, &v)) {
            fwrite(b, 1, (size_t)(line - b), f);
        } else if (line) {
            end = line;
            fwrite(b, 1, (size_t)(line - b), f);
        } else {
            fputs(b, f);
            if (*b && b[strlen(b) - 1] != '\n') fputs("\r\n", f);
            fprintf(f, "[%s]\r\n", app);
            end = b + strlen(b);
        }
        fprintf(f, "%s=%s\r\n", key, value ? value : "");
        fputs(end, f);
        fclose(f);
    }
    free(b);
    free(p);
    settle(app), settle(key), settle(value), settle(file);
    return f != NULL;
}

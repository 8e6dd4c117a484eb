/*
 * Part of the native stand-ins (kernel32.c, winmm.c): Mono passes their strings as UTF-8 and,
 * after the call, rebuilds every string argument from the first N bytes of its buffer, N being
 * that argument's length in characters. Paths arrive with Windows' backslashes.
 */
static int chars(const char *s, size_t n)
{
    int c = 0;
    for (size_t i = 0; i < n && s[i]; i++)
        if (((unsigned char)s[i] & 0xC0) != 0x80) c++;
    return c;
}

/* Keeps the whole characters that fit in the first N bytes and pads them with spaces to N. */
static void settle(char *s)
{
    if (!s) return;
    size_t len = strlen(s), n = (size_t)chars(s, len), k = n;
    if (n == len) return;
    while (k > 0 && ((unsigned char)s[k] & 0xC0) == 0x80) k--;
    memset(s + k, ' ', n - k);
}


/* A copy of the path with each backslash turned into a slash, as Windows accepts either. */
static char *path_of(const char *file)
{
    char *p = strdup(file);
    for (char *q = p; *q; q++) if (*q == '\\') *q = '/';
    return p;
}

/*
 * privateprofile.c - a stand-in for the three KERNEL32 private-profile (INI file)
 * functions that src/lib_common.vb declares: GetPrivateProfileString,
 * GetPrivateProfileInt and WritePrivateProfileString.  It is for running the program
 * under Mono on non-Windows systems, where KERNEL32.DLL does not exist; the exe's
 * .config maps KERNEL32.DLL to this library with a <dllmap>.
 *
 * Build:  gcc -shared -fPIC -O2 -o libprivateprofile.so privateprofile.c
 *
 * Behaviour kept to what lib_common needs:
 *  - "[section]" lines and "key=value" lines; section and key names are matched
 *    without regard to ASCII case; spaces and tabs around names and values are
 *    ignored.  Lines may end in CRLF or LF.  A leading UTF-8 byte order mark is
 *    skipped when reading (and kept when writing).  Only the first section of a
 *    given name, and the first matching key in it, is used.
 *  - Strings are UTF-8 (what Mono passes for Ansi/Auto on Linux).
 *  - GetPrivateProfileString copies the value (or lpDefault when the file, section
 *    or key is missing) cut to nSize - 1 characters, never inside a multi-byte
 *    character, NUL-terminated, and returns the number of characters copied.
 *    "Characters" are UTF-16 code units, as .NET counts them, so a 4-byte UTF-8
 *    sequence counts as 2.  The copy is also limited to nSize - 1 bytes: Mono
 *    allocates only Capacity + 1 bytes for a StringBuilder passed as a UTF-8
 *    buffer, so more bytes than that would overflow it (non-ASCII text therefore
 *    comes back shorter than nSize - 1 characters when it is long).
 *  - GetPrivateProfileInt returns the value's leading integer (optional sign,
 *    decimal digits; 0 when there are no digits), or nDefault when missing.
 *  - WritePrivateProfileString replaces an existing key's value in place, or adds
 *    the key at the end of its section, or adds the section at the end of the file,
 *    creating the file when needed; all other lines are kept as they were.  New
 *    lines use the file's line ending (CRLF for a new file or one with no line
 *    ending yet).  A NULL lpString deletes the key.  A NULL section or key is not
 *    supported (returns 0).  Returns nonzero on success, 0 on failure.
 * No section enumeration, no quote stripping, no comments handling, no other API.
 */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define EXPORT __attribute__((visibility("default")))

/* What a scan of the file found for one section and key (offsets into the text). */
struct hit {
    int    section_found;
    size_t insert_at;      /* just after the last non-blank line of the section */
    int    key_found;
    size_t line_start;     /* start of the key's line */
    size_t value_start;    /* first byte of the value after "=" and blanks */
    size_t value_end;      /* end of the value, trailing blanks excluded */
    size_t line_end;       /* end of the line's text, before CR/LF */
    size_t next_line;      /* start of the following line */
};

static int is_blank(char c) { return c == ' ' || c == '\t'; }

static char lower(char c) { return (c >= 'A' && c <= 'Z') ? (char)(c - 'A' + 'a') : c; }

/* Trims blanks from both ends of text[*start, *end). */
static void trim(const char *text, size_t *start, size_t *end)
{
    while (*start < *end && is_blank(text[*start])) (*start)++;
    while (*end > *start && is_blank(text[*end - 1])) (*end)--;
}

/* Compares text[start, end) with name (trimmed) without regard to ASCII case. */
static int same_name(const char *text, size_t start, size_t end, const char *name)
{
    size_t ns = 0, ne = strlen(name), i;
    trim(name, &ns, &ne);
    if (end - start != ne - ns) return 0;
    for (i = 0; i < ne - ns; i++)
        if (lower(text[start + i]) != lower(name[ns + i])) return 0;
    return 1;
}

/* Reads a whole file into a NUL-terminated buffer.  Returns NULL when it cannot be
 * read; *missing is set when that is because it does not exist. */
static char *read_file(const char *path, size_t *len, int *missing)
{
    FILE *f = fopen(path, "rb");
    char *buf = NULL, *p;
    size_t cap = 0, n;

    *len = 0;
    *missing = 0;
    if (!f) {
        *missing = (errno == ENOENT || errno == ENOTDIR);
        return NULL;
    }
    do {
        if (cap - *len < 4096) {
            p = realloc(buf, cap = cap * 2 + 4096);
            if (!p) { free(buf); fclose(f); return NULL; }
            buf = p;
        }
        n = fread(buf + *len, 1, cap - *len - 1, f);
        *len += n;
    } while (n > 0);
    if (ferror(f)) { free(buf); fclose(f); return NULL; }
    fclose(f);
    buf[*len] = '\0';
    return buf;
}

/* Looks for key in the first section called section. */
static void scan(const char *text, size_t len, const char *section, const char *key,
                 struct hit *h)
{
    size_t pos = 0, start, end, next, eq;
    int in_section = 0;

    memset(h, 0, sizeof *h);
    if (len >= 3 && memcmp(text, "\xEF\xBB\xBF", 3) == 0) pos = 3;
    for (; pos < len; pos = next) {
        end = pos;
        while (end < len && text[end] != '\n') end++;
        next = end < len ? end + 1 : end;
        if (end > pos && text[end - 1] == '\r') end--;
        start = pos;
        trim(text, &start, &end);
        if (start == end) continue;                       /* blank line */
        if (text[start] == '[') {
            size_t ns = start + 1, ne = ns;
            if (in_section) return;                       /* end of our section */
            while (ne < end && text[ne] != ']') ne++;
            trim(text, &ns, &ne);
            if (same_name(text, ns, ne, section)) {
                in_section = h->section_found = 1;
                h->insert_at = next;
            }
            continue;
        }
        if (!in_section) continue;
        h->insert_at = next;
        for (eq = start; eq < end && text[eq] != '='; eq++) ;
        if (eq == end) continue;                          /* no "=" on the line */
        {
            size_t ks = start, ke = eq;
            trim(text, &ks, &ke);
            if (!same_name(text, ks, ke, key)) continue;
        }
        h->key_found = 1;
        h->line_start = pos;
        h->value_start = eq + 1;
        h->value_end = end;
        trim(text, &h->value_start, &h->value_end);
        h->line_end = h->value_end;
        while (h->line_end < len && text[h->line_end] != '\r' && text[h->line_end] != '\n')
            h->line_end++;
        h->next_line = next;
        return;
    }
}

/* Finds the value of key in section of file, as a malloc'd NUL-terminated string, or
 * NULL when the file, the section or the key is missing. */
static char *find_value(const char *file, const char *section, const char *key)
{
    size_t len;
    int missing;
    char *text, *value = NULL;
    struct hit h;

    if (!file || !section || !key) return NULL;
    text = read_file(file, &len, &missing);
    if (!text) return NULL;
    scan(text, len, section, key, &h);
    if (h.key_found) {
        size_t n = h.value_end - h.value_start;
        value = malloc(n + 1);
        if (value) {
            memcpy(value, text + h.value_start, n);
            value[n] = '\0';
        }
    }
    free(text);
    return value;
}

/* Length in bytes of the UTF-8 sequence whose lead byte is c (1 for a stray byte). */
static size_t utf8_len(unsigned char c)
{
    if (c >= 0xF0 && c <= 0xF7) return 4;
    if (c >= 0xE0) return c <= 0xEF ? 3 : 1;
    if (c >= 0xC0) return 2;
    return 1;
}

EXPORT int GetPrivateProfileString(const char *lpAppName, const char *lpKeyName,
                                   const char *lpDefault, char *lpReturnedString,
                                   int nSize, const char *lpFileName)
{
    char *value = find_value(lpFileName, lpAppName, lpKeyName);
    const char *src = value ? value : (lpDefault ? lpDefault : "");
    size_t limit, bytes = 0, srclen = strlen(src), n;
    int chars = 0, units;

    if (lpReturnedString && nSize > 0) {
        limit = (size_t)nSize - 1;            /* both in characters and in bytes */
        while (bytes < srclen) {
            n = utf8_len((unsigned char)src[bytes]);
            units = n == 4 ? 2 : 1;
            if (bytes + n > srclen || bytes + n > limit || (size_t)(chars + units) > limit)
                break;
            bytes += n;
            chars += units;
        }
        memcpy(lpReturnedString, src, bytes);
        lpReturnedString[bytes] = '\0';
    }
    free(value);
    return chars;
}

EXPORT int GetPrivateProfileInt(const char *lpAppName, const char *lpKeyName,
                                int nDefault, const char *lpFileName)
{
    char *value = find_value(lpFileName, lpAppName, lpKeyName);
    const char *p;
    long long n = 0;
    int negative = 0;

    if (!value) return nDefault;
    p = value;
    if (*p == '+' || *p == '-') negative = (*p++ == '-');
    while (*p >= '0' && *p <= '9') {
        if (n < 10000000000LL) n = n * 10 + (*p - '0');
        p++;
    }
    free(value);
    if (negative) n = -n;
    if (n > 2147483647LL) n = 2147483647LL;
    if (n < -2147483647LL - 1) n = -2147483647LL - 1;
    return (int)n;
}

EXPORT int WritePrivateProfileString(const char *lpAppName, const char *lpKeyName,
                                     const char *lpString, const char *lpFileName)
{
    size_t len, cut, resume, i;
    int missing, ok;
    char *text;
    const char *nl = "\r\n";
    struct hit h;
    FILE *f;

    if (!lpAppName || !lpKeyName || !lpFileName) return 0;
    text = read_file(lpFileName, &len, &missing);
    if (!text) {
        if (!missing) return 0;               /* exists but cannot be read */
        text = calloc(1, 1);
        if (!text) return 0;
    }
    for (i = 0; i < len; i++)                 /* use the file's own line ending */
        if (text[i] == '\n') { nl = (i > 0 && text[i - 1] == '\r') ? "\r\n" : "\n"; break; }

    scan(text, len, lpAppName, lpKeyName, &h);
    if (!h.key_found && !lpString) { free(text); return 1; }  /* nothing to delete */

    /* The new file is text[0, cut) + the new part + text[resume, len). */
    if (h.key_found) {
        cut = lpString ? h.value_start : h.line_start;
        resume = lpString ? h.line_end : h.next_line;
    } else {
        cut = resume = h.section_found ? h.insert_at : len;
    }

    f = fopen(lpFileName, "wb");
    if (!f) { free(text); return 0; }
    ok = fwrite(text, 1, cut, f) == cut;
    if (h.key_found) {
        if (lpString) ok = ok && fputs(lpString, f) >= 0;
    } else {
        if (cut > 0 && text[cut - 1] != '\n') ok = ok && fputs(nl, f) >= 0;
        if (!h.section_found) ok = ok && fprintf(f, "[%s]%s", lpAppName, nl) >= 0;
        ok = ok && fprintf(f, "%s=%s%s", lpKeyName, lpString, nl) >= 0;
    }
    ok = ok && fwrite(text + resume, 1, len - resume, f) == len - resume;
    ok = (fclose(f) == 0) && ok;
    free(text);
    return ok;
}

/*
 * kernel32.c - stands in for the Windows profile API of kernel32.dll
 * (GetPrivateProfileStringA, WritePrivateProfileStringA), which the program
 * declares in modProfile.Win32Wrap with Declare ... Lib "kernel32".
 * Built as libkernel32.so beside Kakebo.exe, where Mono looks for it.
 *
 * The INI file on disk is Shift-JIS (code page 932), as Japanese Windows
 * writes it.  Strings cross the call in Mono's "ANSI", which is UTF-8, so the
 * file is converted to UTF-8 on reading and back to CP932 on writing.
 * Lines are written with CRLF; LF alone is accepted on reading.
 * Paths arrive with backslashes ("...\db\Kakebo.ini"); they become slashes.
 *
 * The buffer: Mono marshals the VBByRefStr buffer as the UTF-8 bytes of the
 * caller's string and reads back as many bytes as the string had
 * characters.  The caller fills its string to at least size characters, so
 * the first size bytes are ours.  Everything written stays inside them, is
 * cut on a character boundary (at most size-1 bytes of UTF-8 and, as on
 * Windows, at most size-1 bytes of Shift-JIS), and the rest of them is
 * cleared so that Mono never reads half a character back.
 */
#include <errno.h>
#include <iconv.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define FILE_CODE "CP932"
#define CALL_CODE "UTF-8"

struct ini {
    char **line;        /* UTF-8, without line ending */
    int n, cap;
};

/* Converts len bytes of in; returns a malloc'd NUL-terminated copy or NULL. */
static char *convert(const char *to, const char *from, const char *in, size_t len)
{
    iconv_t cd = iconv_open(to, from);
    size_t cap = len * 2 + 16, left = cap - 1;
    char *out, *op, *ip = (char *)in;
    size_t ileft = len;

    if (cd == (iconv_t)-1)
        return NULL;
    out = op = malloc(cap);
    while (ileft > 0) {
        if (iconv(cd, &ip, &ileft, &op, &left) != (size_t)-1)
            continue;
        if (errno != E2BIG) {
            free(out);
            iconv_close(cd);
            return NULL;
        }
        size_t used = op - out;
        cap *= 2;
        out = realloc(out, cap);
        op = out + used;
        left = cap - used - 1;
    }
    *op = '\0';
    iconv_close(cd);
    return out;
}

static char *unix_path(const char *path)
{
    char *p = strdup(path), *s;

    for (s = p; *s; s++)
        if (*s == '\\')
            *s = '/';
    return p;
}

/* Names match without regard to the case of ASCII letters. */
static int same_name(const char *a, size_t alen, const char *b)
{
    size_t i;

    if (strlen(b) != alen)
        return 0;
    for (i = 0; i < alen; i++) {
        int x = (unsigned char)a[i], y = (unsigned char)b[i];

        if (x >= 'A' && x <= 'Z')
            x += 'a' - 'A';
        if (y >= 'A' && y <= 'Z')
            y += 'a' - 'A';
        if (x != y)
            return 0;
    }
    return 1;
}

static const char *skip_blank(const char *s)
{
    while (*s == ' ' || *s == '\t')
        s++;
    return s;
}

static size_t trimmed_len(const char *s, size_t len)
{
    while (len > 0 && (s[len - 1] == ' ' || s[len - 1] == '\t'))
        len--;
    return len;
}

/* "[name]" line: sets the trimmed name and returns 1. */
static int section_of(const char *line, const char **name, size_t *len)
{
    const char *s = skip_blank(line), *e;

    if (*s != '[')
        return 0;
    s = skip_blank(s + 1);
    e = strchr(s, ']');
    *name = s;
    *len = trimmed_len(s, e ? (size_t)(e - s) : strlen(s));
    return 1;
}

/* "key=value" line: sets the trimmed key and the value start, returns 1. */
static int key_of(const char *line, const char **key, size_t *len, const char **value)
{
    const char *s = skip_blank(line), *eq;

    if (*s == '\0' || *s == ';' || *s == '[')
        return 0;
    eq = strchr(s, '=');
    if (eq == NULL)
        return 0;
    *key = s;
    *len = trimmed_len(s, eq - s);
    *value = eq + 1;
    return 1;
}

static void add_line(struct ini *ini, int at, const char *text, size_t len)
{
    if (ini->n == ini->cap) {
        ini->cap = ini->cap ? ini->cap * 2 : 32;
        ini->line = realloc(ini->line, ini->cap * sizeof(char *));
    }
    memmove(ini->line + at + 1, ini->line + at, (ini->n - at) * sizeof(char *));
    ini->line[at] = malloc(len + 1);
    memcpy(ini->line[at], text, len);
    ini->line[at][len] = '\0';
    ini->n++;
}

static void free_ini(struct ini *ini)
{
    int i;

    for (i = 0; i < ini->n; i++)
        free(ini->line[i]);
    free(ini->line);
}

/* Returns 0 when the file cannot be read (the ini is then empty). */
static int load(const char *path, struct ini *ini)
{
    FILE *f = fopen(path, "rb");
    char *raw, *text, *s, *nl;
    long size;

    memset(ini, 0, sizeof *ini);
    if (f == NULL)
        return 0;
    fseek(f, 0, SEEK_END);
    size = ftell(f);
    fseek(f, 0, SEEK_SET);
    raw = malloc(size + 1);
    size = fread(raw, 1, size, f);
    fclose(f);
    raw[size] = '\0';
    text = convert(CALL_CODE, FILE_CODE, raw, size);
    if (text == NULL) {         /* not Shift-JIS: take the bytes as they are */
        text = raw;
        raw = NULL;
    }
    free(raw);
    for (s = text; *s; s = nl + 1) {
        size_t len;

        nl = strchr(s, '\n');
        len = nl ? (size_t)(nl - s) : strlen(s);
        if (len > 0 && s[len - 1] == '\r')
            len--;
        add_line(ini, ini->n, s, len);
        if (nl == NULL)
            break;
    }
    free(text);
    return 1;
}

static int save(const char *path, const struct ini *ini)
{
    size_t len = 0, pos = 0;
    char *text, *out;
    FILE *f;
    int i, ok;

    for (i = 0; i < ini->n; i++)
        len += strlen(ini->line[i]) + 2;
    text = malloc(len + 1);
    for (i = 0; i < ini->n; i++) {
        size_t l = strlen(ini->line[i]);

        memcpy(text + pos, ini->line[i], l);
        memcpy(text + pos + l, "\r\n", 2);
        pos += l + 2;
    }
    out = convert(FILE_CODE "//TRANSLIT", CALL_CODE, text, len);
    free(text);
    if (out == NULL)
        return 0;
    f = fopen(path, "wb");
    if (f == NULL) {
        free(out);
        return 0;
    }
    len = strlen(out);
    ok = fwrite(out, 1, len, f) == len;
    ok = (fclose(f) == 0) && ok;
    free(out);
    return ok;
}

static int find_section(const struct ini *ini, const char *app)
{
    const char *name;
    size_t len;
    int i;

    for (i = 0; i < ini->n; i++)
        if (section_of(ini->line[i], &name, &len) && same_name(name, len, app))
            return i;
    return -1;
}

static int section_end(const struct ini *ini, int sec)
{
    const char *name;
    size_t len;
    int i;

    for (i = sec + 1; i < ini->n; i++)
        if (section_of(ini->line[i], &name, &len))
            break;
    return i;
}

static int find_key(const struct ini *ini, int sec, const char *key)
{
    const char *name, *value;
    size_t len;
    int i, end = section_end(ini, sec);

    for (i = sec + 1; i < end; i++)
        if (key_of(ini->line[i], &name, &len, &value) && same_name(name, len, key))
            return i;
    return -1;
}

/*
 * How many bytes of s (len bytes of UTF-8) fit in room bytes, counting both
 * the UTF-8 bytes and the Shift-JIS bytes (1 for ASCII and half-width kana,
 * 2 otherwise), never splitting a character.
 */
static size_t fit(const char *s, size_t len, size_t room)
{
    size_t i = 0, sjis = 0;

    while (i < len) {
        const unsigned char *c = (const unsigned char *)s + i;
        size_t n = *c < 0x80 ? 1 : *c < 0xE0 ? 2 : *c < 0xF0 ? 3 : 4;
        unsigned code = n == 3 ? ((c[0] & 0x0F) << 12) | ((c[1] & 0x3F) << 6) | (c[2] & 0x3F) : 0;
        size_t w = (n == 1 || (code >= 0xFF61 && code <= 0xFF9F)) ? 1 : 2;

        if (i + n > len || i + n > room || sjis + w > room)
            break;
        i += n;
        sjis += w;
    }
    return i;
}

/* Clears the unused part of the buffer. */
static void clear_rest(char *buf, size_t used, size_t size)
{
    memset(buf + used, 0, size - used);
}

/* Puts the section names (each NUL-terminated) into buf, ending with a second NUL. */
static unsigned list_sections(const struct ini *ini, char *buf, size_t size)
{
    size_t pos = 0;
    int i;

    for (i = 0; i < ini->n; i++) {
        const char *name;
        size_t len, n;

        if (!section_of(ini->line[i], &name, &len))
            continue;
        if (pos + 2 > size) {   /* no room left even for an empty name */
            clear_rest(buf, pos, size);
            return size - 2;
        }
        n = fit(name, len, size - 2 - pos);
        memcpy(buf + pos, name, n);
        buf[pos + n] = '\0';
        if (n < len) {          /* cut short: Windows ends the list here */
            pos += n + 1;
            clear_rest(buf, pos, size);
            return pos - 1;
        }
        pos += n + 1;
    }
    clear_rest(buf, pos, size);
    return pos;
}

unsigned GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                  char *buf, unsigned size, const char *file)
{
    struct ini ini;
    char *path;
    const char *value = def;
    size_t len, n;
    int sec, k;

    path = unix_path(file);
    load(path, &ini);
    free(path);

    if (app == NULL) {
        n = list_sections(&ini, buf, size);
        free_ini(&ini);
        return n;
    }
    sec = find_section(&ini, app);
    len = strlen(value);
    if (sec >= 0 && (k = find_key(&ini, sec, key)) >= 0) {
        const char *name;
        size_t klen;

        key_of(ini.line[k], &name, &klen, &value);
        value = skip_blank(value);
        len = trimmed_len(value, strlen(value));
        if (len >= 2 && value[0] == '"' && value[len - 1] == '"') {
            value++;
            len -= 2;
        }
    } else {
        len = trimmed_len(value, len);
    }
    n = fit(value, len, size - 1);
    memmove(buf, value, n);
    clear_rest(buf, n, size);
    free_ini(&ini);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value,
                               const char *file)
{
    struct ini ini;
    char *path, *line;
    const char *name, *old;
    size_t len;
    int sec, k, ok;

    path = unix_path(file);
    load(path, &ini);
    sec = find_section(&ini, app);

    if (sec < 0) {
        sec = ini.n;
        line = malloc(strlen(app) + 3);
        sprintf(line, "[%s]", app);
        add_line(&ini, sec, line, strlen(line));
        free(line);
    }
    k = find_key(&ini, sec, key);
    if (k >= 0) {                       /* keep the key as written, new value */
        key_of(ini.line[k], &name, &len, &old);
    } else {                            /* after the section's last entry */
        name = key;
        len = strlen(key);
        k = section_end(&ini, sec);
        while (k > sec + 1 && *skip_blank(ini.line[k - 1]) == '\0')
            k--;
        add_line(&ini, k, "", 0);
    }
    line = malloc(len + strlen(value) + 2);
    memcpy(line, name, len);
    line[len] = '=';
    strcpy(line + len + 1, value);
    free(ini.line[k]);
    ini.line[k] = line;
    ok = save(path, &ini);
    free_ini(&ini);
    free(path);
    return ok;
}

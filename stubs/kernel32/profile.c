/* A stand-in for the profile (INI file) calls of Windows' kernel32.dll, written from the program's
 * callers: the Declares and GetIniFile / WriteIniFile in PublicFunc.vb, which the calculation window
 * uses for the market-price file (sections [市场价] and [单位]). Built into libkernel32.so beside
 * Branelix, where Mono finds `Declare ... Lib "kernel32"`.
 *
 * GetPrivateProfileStringA     a value, or the default; with no key the key list, with no section
 *                              the section list (names each ended by NUL, then one more NUL)
 * GetPrivateProfileSectionA    the section's key=value lines as such a list
 * WritePrivateProfileStringA   creates file, section and key; no value deletes the key, no key
 *                              deletes the section
 * WritePrivateProfileSectionA  replaces the section's lines by the key=value list given
 *
 * Strings arrive as UTF-8 (Mono's Ansi) and the file is kept in UTF-8 with CRLF lines. Paths arrive
 * with backslashes, which become '/'; a relative path is taken from the current directory. Section
 * and key names match without regard to ASCII case; names and values are trimmed of blanks; lines
 * starting with ';' are comments. Counts are in bytes, as the A calls count.
 *
 * The Declares pass each String by reference (VB's "ByVal As String" of a Declare), and after the
 * call Mono decodes the UTF-8 buffer back into the string reading as many bytes as the string had
 * characters; when that count ends inside a multi-byte character the call throws. So each call
 * ends the text of the strings it was given at a character boundary within that count (handed_back).
 * The caller gets its strings back cut short; GetIniFile and WriteIniFile pass their own copies
 * and don't use them afterwards. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef struct { char **line; int n; } Ini;

/* Ends s[0..n) where Mono's copy back stops reading (see above), on a character boundary. */
static void handed_back(char *s, size_t n)
{
    size_t chars = 0, i;
    if (!s) return;
    for (i = 0; i < n; i++)
        chars += (((unsigned char)s[i] & 0xC0) != 0x80) + ((unsigned char)s[i] >= 0xF0);
    for (i = chars; i > 0 && ((unsigned char)s[i] & 0xC0) == 0x80; i--) ;
    memset(s + i, 0, chars - i);
}

static void hand_back(char *app, char *key, char *str, char *file)
{
    handed_back(app, app ? strlen(app) : 0);
    handed_back(key, key ? strlen(key) : 0);
    handed_back(str, str ? strlen(str) : 0);
    handed_back(file, file ? strlen(file) : 0);
}

static void ini_free(Ini *f)
{
    for (int i = 0; i < f->n; i++) free(f->line[i]);
    free(f->line);
}

static FILE *open_path(const char *file, const char *mode)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    FILE *fp = fopen(p, mode);
    free(p);
    return fp;
}

/* Reads the file's lines (none when it is missing). */
static void ini_load(Ini *f, const char *file)
{
    char *s = NULL;
    size_t cap = 0;
    ssize_t len;
    FILE *fp = open_path(file, "rb");
    f->line = NULL;
    f->n = 0;
    if (!fp) return;
    while ((len = getline(&s, &cap, fp)) >= 0) {
        while (len > 0 && (s[len - 1] == '\n' || s[len - 1] == '\r')) s[--len] = 0;
        f->line = realloc(f->line, (f->n + 1) * sizeof *f->line);
        f->line[f->n++] = strdup(s);
    }
    free(s);
    fclose(fp);
}

static int ini_save(Ini *f, const char *file)
{
    FILE *fp = open_path(file, "wb");
    if (!fp) return 0;
    for (int i = 0; i < f->n; i++) fprintf(fp, "%s\r\n", f->line[i]);
    return fclose(fp) == 0;
}

static void ini_insert(Ini *f, int at, char *s)
{
    f->line = realloc(f->line, (f->n + 1) * sizeof *f->line);
    memmove(f->line + at + 1, f->line + at, (f->n - at) * sizeof *f->line);
    f->line[at] = s;
    f->n++;
}

static void ini_drop(Ini *f, int from, int to)
{
    for (int i = from; i < to; i++) free(f->line[i]);
    memmove(f->line + from, f->line + to, (f->n - to) * sizeof *f->line);
    f->n -= to - from;
}

/* s[0..n) without leading and trailing blanks: start in *b, length returned. */
static size_t trim(const char *s, size_t n, const char **b)
{
    while (n && isspace((unsigned char)*s)) s++, n--;
    while (n && isspace((unsigned char)s[n - 1])) n--;
    *b = s;
    return n;
}

/* The name of a "[name]" line, else NULL. */
static const char *section_of(const char *line, size_t *n)
{
    const char *b, *e;
    size_t len = trim(line, strlen(line), &b);
    if (!len || *b != '[') return NULL;
    e = memchr(b, ']', len);
    return e ? (*n = trim(b + 1, e - b - 1, &b), b) : NULL;
}

/* The key of a "key=value" line (NULL for comments, sections and lines without '='), and its value. */
static const char *key_of(const char *line, size_t *n, const char **val, size_t *vn)
{
    const char *b, *eq = strchr(line, '=');
    trim(line, strlen(line), &b);
    if (!eq || *b == ';' || *b == '[') return NULL;
    if (val) *vn = trim(eq + 1, strlen(eq + 1), val);
    *n = trim(line, eq - line, &b);
    return b;
}

static int same(const char *a, size_t n, const char *name)
{
    const char *b;
    size_t m = trim(name, strlen(name), &b);
    return n == m && strncasecmp(a, b, n) == 0;
}

/* The line of section app (-1 if none); *end is the line after its last line. */
static int find_section(Ini *f, const char *app, int *end)
{
    size_t n;
    const char *s;
    for (int i = 0; i < f->n; i++) {
        if (!(s = section_of(f->line[i], &n)) || !same(s, n, app)) continue;
        for (*end = i + 1; *end < f->n && !section_of(f->line[*end], &n); (*end)++) ;
        return i;
    }
    *end = f->n;
    return -1;
}

static int find_key(Ini *f, int from, int end, const char *key)
{
    size_t n;
    const char *k;
    for (int i = from; i < end; i++)
        if ((k = key_of(f->line[i], &n, NULL, NULL)) && same(k, n, key)) return i;
    return -1;
}

/* Copies a string into buf, cut to fit; gives the bytes copied without the NUL. */
static int give_string(char *buf, int size, const char *s, size_t n)
{
    if (size <= 0) return 0;
    if (n > (size_t)size - 1) n = size - 1;
    memcpy(buf, s, n);
    buf[n] = 0;
    return (int)n;
}

/* Copies a list of NUL-ended strings (n bytes) into buf and ends it with one more NUL; when it
 * does not fit it is cut at size - 2 and ended by two NULs, and size - 2 is given. */
static int give_list(char *buf, int size, const char *list, size_t n)
{
    if (size < 2) return give_string(buf, size, "", 0);
    if (n > (size_t)size - 1) n = size - 2;
    if (n) memcpy(buf, list, n);
    buf[n] = 0;
    if (n + 1 < (size_t)size) buf[n + 1] = 0;
    return (int)n;
}

/* Appends s[0..n) and a NUL to the list being built in *list. */
static void add(char **list, size_t *len, const char *s, size_t n)
{
    *list = realloc(*list, *len + n + 2);
    memcpy(*list + *len, s, n);
    *len += n;
    (*list)[(*len)++] = 0;
}

static char *key_line(const char *key, const char *val)
{
    char *s = malloc(strlen(key) + strlen(val) + 2);
    sprintf(s, "%s=%s", key, val);
    return s;
}

static char *section_line(const char *app)
{
    char *s = malloc(strlen(app) + 3);
    sprintf(s, "[%s]", app);
    return s;
}

static int get_string(const char *app, const char *key, const char *def, char *buf, int size,
                      const char *file)
{
    Ini f;
    int s, e, r;
    size_t n, vn, len = 0;
    const char *name, *val;
    char *list = NULL;
    ini_load(&f, file);
    s = app ? find_section(&f, app, &e) : -1;
    if (app && key) {
        int k = s < 0 ? -1 : find_key(&f, s + 1, e, key);
        if (k >= 0) {
            key_of(f.line[k], &n, &val, &vn);
            r = give_string(buf, size, val, vn);
        } else {
            r = give_string(buf, size, def ? def : "", def ? strlen(def) : 0);
        }
    } else {
        int from = 0, to = f.n;                   /* section names: the whole file */
        if (app) from = s + 1, to = s < 0 ? 0 : e; /* key names: the section's lines */
        for (int i = from; i < to; i++) {
            name = app ? key_of(f.line[i], &n, NULL, NULL) : section_of(f.line[i], &n);
            if (name) add(&list, &len, name, n);
        }
        r = give_list(buf, size, list, len);
    }
    free(list);
    ini_free(&f);
    return r;
}

static int get_section(const char *app, char *buf, int size, const char *file)
{
    Ini f;
    int s, e, r;
    size_t n, vn, len = 0;
    const char *k, *val;
    char *list = NULL, *line;
    ini_load(&f, file);
    s = app ? find_section(&f, app, &e) : -1;
    for (int i = s + 1; s >= 0 && i < e; i++) {
        if (!(k = key_of(f.line[i], &n, &val, &vn))) continue;
        line = malloc(n + vn + 2);
        sprintf(line, "%.*s=%.*s", (int)n, k, (int)vn, val);
        add(&list, &len, line, n + vn + 1);
        free(line);
    }
    r = give_list(buf, size, list, len);
    free(list);
    ini_free(&f);
    return r;
}

static int write_string(const char *app, const char *key, const char *val, const char *file)
{
    Ini f;
    int s, e, k, r = 1, changed = 0;
    if (!app) return 0;
    ini_load(&f, file);
    s = find_section(&f, app, &e);
    if (!key) {                                   /* delete the section */
        if (s >= 0) ini_drop(&f, s, e), changed = 1;
    } else if ((k = s < 0 ? -1 : find_key(&f, s + 1, e, key)) >= 0) {
        if (val) free(f.line[k]), f.line[k] = key_line(key, val);
        else ini_drop(&f, k, k + 1);              /* delete the key */
        changed = 1;
    } else if (val) {                             /* a new key, in a new section if need be */
        if (s < 0) ini_insert(&f, f.n, section_line(app)), e = f.n;
        while (e > 0 && !*f.line[e - 1]) e--;     /* after the section's last non-blank line */
        ini_insert(&f, e, key_line(key, val));
        changed = 1;
    }
    if (changed) r = ini_save(&f, file);
    ini_free(&f);
    return r;
}

static int write_section(const char *app, const char *list, const char *file)
{
    Ini f;
    int s, e, r;
    if (!app) return 0;
    ini_load(&f, file);
    s = find_section(&f, app, &e);
    if (s < 0) ini_insert(&f, f.n, section_line(app)), s = f.n - 1, e = f.n;
    ini_drop(&f, s + 1, e);
    for (e = s + 1; list && *list; list += strlen(list) + 1) ini_insert(&f, e++, strdup(list));
    r = ini_save(&f, file);
    ini_free(&f);
    return r;
}

/* The entry points: the work above, then the strings handed back for Mono. */

int GetPrivateProfileStringA(char *app, char *key, char *def, char *buf, int size, char *file)
{
    int r = get_string(app, key, def, buf, size, file);
    hand_back(app, key, def, file);
    return r;
}

int GetPrivateProfileSectionA(char *app, char *buf, int size, char *file)
{
    int r = get_section(app, buf, size, file);
    hand_back(app, NULL, NULL, file);
    return r;
}

int WritePrivateProfileStringA(char *app, char *key, char *val, char *file)
{
    int r = write_string(app, key, val, file);
    hand_back(app, key, val, file);
    return r;
}

int WritePrivateProfileSectionA(char *app, char *list, char *file)
{
    size_t n = 0;
    int r = write_section(app, list, file);
    while (list && list[n]) n += strlen(list + n) + 1;
    handed_back(list, n);
    hand_back(app, NULL, NULL, file);
    return r;
}

/*
 * Stand-in for the Windows API DLLs that Mono lacks (kernel32, user32, winmm), for the calls that
 * Bridavel declares. Built with gcc into libwinapi.so by Bridavel.vbproj; Bridavel.exe.config maps
 * kernel32/user32/winmm to it with <dllmap>, so the program's Declare/DllImport lines stay as written.
 *
 *   kernel32  GetPrivateProfileString / WritePrivateProfileString: read and write real ini files
 *             (section and key looked up without regard to case, default, returned length,
 *             file/section/key created on write, key deleted by a NULL value, section by a NULL key).
 *             Strings come as UTF-8 (Mono marshals Ansi/Auto so); '\' in a file name becomes '/'.
 *             Sleep: sleeps.
 *   winmm     timeGetTime: milliseconds of a monotonic clock.
 *   user32    SendMessage, GetWindowLong, SetWindowLong, ShowScrollBar, mouse_event: there are no
 *             Win32 windows under Mono, so these give a plain answer and do nothing.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))

/* ---- ini files ------------------------------------------------------------------------------ */

typedef struct { char **v; int n, cap; } lines_t;

static void lines_add(lines_t *l, char *s)
{
    if (l->n == l->cap) {
        l->cap = l->cap ? l->cap * 2 : 32;
        l->v = realloc(l->v, sizeof(char *) * l->cap);
    }
    l->v[l->n++] = s;
}

static void lines_insert(lines_t *l, int at, char *s)
{
    lines_add(l, s);
    memmove(&l->v[at + 1], &l->v[at], sizeof(char *) * (l->n - 1 - at));
    l->v[at] = s;
}

static void lines_remove(lines_t *l, int at)
{
    free(l->v[at]);
    memmove(&l->v[at], &l->v[at + 1], sizeof(char *) * (l->n - 1 - at));
    l->n--;
}

static void lines_free(lines_t *l)
{
    for (int i = 0; i < l->n; i++) free(l->v[i]);
    free(l->v);
}

/* The path with '\' turned into '/'. */
static char *unix_path(const char *file)
{
    char *p = strdup(file);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

/* Reads the file's lines without their line ends; 0 when the file can't be opened. */
static int read_lines(const char *file, lines_t *l)
{
    char *path = unix_path(file);
    FILE *f = fopen(path, "rb");
    free(path);
    if (!f) return 0;
    char *line = NULL;
    size_t cap = 0;
    ssize_t len;
    while ((len = getline(&line, &cap, f)) >= 0) {
        while (len > 0 && (line[len - 1] == '\n' || line[len - 1] == '\r')) line[--len] = 0;
        lines_add(l, strdup(line));
    }
    free(line);
    fclose(f);
    return 1;
}

static int write_lines(const char *file, lines_t *l)
{
    char *path = unix_path(file);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f) return 0;
    for (int i = 0; i < l->n; i++) fprintf(f, "%s\r\n", l->v[i]);
    return fclose(f) == 0;
}

/* Start and length of s without the blanks around it. */
static void trim(const char *s, size_t len, const char **out, size_t *outlen)
{
    while (len && isspace((unsigned char)*s)) { s++; len--; }
    while (len && isspace((unsigned char)s[len - 1])) len--;
    *out = s;
    *outlen = len;
}

/* If the line is "[name]", gives the name. */
static int section_name(const char *line, const char **name, size_t *len)
{
    const char *s;
    size_t n;
    trim(line, strlen(line), &s, &n);
    if (n < 2 || s[0] != '[') return 0;
    const char *end = memchr(s, ']', n);
    if (!end) return 0;
    trim(s + 1, end - s - 1, name, len);
    return 1;
}

/* If the line is "key=value", gives the key and the value (blanks and enclosing quotes removed). */
static int key_value(const char *line, const char **key, size_t *klen, const char **val, size_t *vlen)
{
    const char *eq = strchr(line, '=');
    const char *s;
    size_t n;
    trim(line, strlen(line), &s, &n);
    if (!n || *s == ';' || *s == '[' || !eq) return 0;
    trim(line, eq - line, key, klen);
    trim(eq + 1, strlen(eq + 1), val, vlen);
    if (*vlen >= 2 && ((*val)[0] == '"' || (*val)[0] == '\'') && (*val)[*vlen - 1] == (*val)[0]) {
        (*val)++;
        *vlen -= 2;
    }
    return 1;
}

static int same(const char *a, size_t alen, const char *b)
{
    return alen == strlen(b) && strncasecmp(a, b, alen) == 0;
}

/* Index of the section's header line, or -1. */
static int find_section(lines_t *l, const char *app)
{
    const char *name;
    size_t len;
    for (int i = 0; i < l->n; i++)
        if (section_name(l->v[i], &name, &len) && same(name, len, app)) return i;
    return -1;
}

/* Index of the line after the section's last line. */
static int section_end(lines_t *l, int head)
{
    const char *name;
    size_t len;
    int i = head + 1;
    while (i < l->n && !section_name(l->v[i], &name, &len)) i++;
    return i;
}

/* Copies a list of strings, each ended by 0 and the whole by another 0, truncating as Windows does. */
static uint32_t put_list(char *buf, uint32_t size, const char **items, const size_t *lens, int count)
{
    uint32_t pos = 0;
    if (size < 2) { if (size) buf[0] = 0; return 0; }
    for (int i = 0; i < count; i++) {
        size_t n = lens[i];
        if (pos + n + 2 > size) {
            size_t room = pos + 2 <= size ? size - 2 - pos : 0;
            memcpy(buf + pos, items[i], room);
            buf[size - 2] = 0;
            buf[size - 1] = 0;
            return size - 2;
        }
        memcpy(buf + pos, items[i], n);
        pos += n;
        buf[pos++] = 0;
    }
    buf[pos] = 0;
    return pos;
}

static uint32_t put_string(char *buf, uint32_t size, const char *s, size_t n)
{
    if (!size) return 0;
    if (n > size - 1) {
        n = size - 1;
        while (n && (s[n] & 0xC0) == 0x80) n--;   /* cut before a whole character */
    }
    memcpy(buf, s, n);
    buf[n] = 0;
    return (uint32_t)n;
}

/* Mono passes a VB Declare's ByVal String as VBByRefStr: after the call it rebuilds the caller's
 * string from as many bytes of the UTF-8 buffer as the string has characters, which fails on a cut
 * multi-byte character. So those bytes are left as whole characters (the caller's copy of a
 * non-ASCII argument comes back shortened; the program passes only local copies). */
static void vb_byref_fixup(const char *arg)
{
    char *s = (char *)arg;
    size_t bytes, chars = 0, cut;
    if (!s) return;
    bytes = strlen(s);
    for (size_t i = 0; i < bytes; i++) if ((s[i] & 0xC0) != 0x80) chars++;
    if (chars == bytes) return;
    cut = chars;
    while (cut && (s[cut] & 0xC0) == 0x80) cut--;
    memset(s + cut, ' ', chars - cut);
}

static uint32_t get_profile_string(const char *app, const char *key, const char *def,
                                   char *buf, uint32_t size, const char *file);

EXPORT uint32_t GetPrivateProfileString(const char *app, const char *key, const char *def,
                                        char *buf, uint32_t size, const char *file)
{
    uint32_t ret = get_profile_string(app, key, def, buf, size, file);
    vb_byref_fixup(app);
    vb_byref_fixup(key);
    vb_byref_fixup(def);
    vb_byref_fixup(file);
    return ret;
}

static uint32_t get_profile_string(const char *app, const char *key, const char *def,
                                        char *buf, uint32_t size, const char *file)
{
    lines_t l = {0};
    uint32_t ret;
    const char *name, *k, *v;
    size_t len, klen, vlen;
    int have = file && read_lines(file, &l);

    if (!buf) { lines_free(&l); return 0; }
    if (!app || !key) {
        /* the names of all sections, or of all keys of one section */
        const char **items = malloc(sizeof(char *) * (l.n + 1));
        size_t *lens = malloc(sizeof(size_t) * (l.n + 1));
        int count = 0;
        if (!app) {
            for (int i = 0; i < l.n; i++)
                if (section_name(l.v[i], &name, &len)) { items[count] = name; lens[count++] = len; }
        } else {
            int head = find_section(&l, app);
            if (head >= 0)
                for (int i = head + 1, end = section_end(&l, head); i < end; i++)
                    if (key_value(l.v[i], &k, &klen, &v, &vlen)) { items[count] = k; lens[count++] = klen; }
        }
        ret = put_list(buf, size, items, lens, count);
        free(items);
        free(lens);
        lines_free(&l);
        return ret;
    }
    if (have) {
        int head = find_section(&l, app);
        if (head >= 0)
            for (int i = head + 1, end = section_end(&l, head); i < end; i++)
                if (key_value(l.v[i], &k, &klen, &v, &vlen) && same(k, klen, key)) {
                    ret = put_string(buf, size, v, vlen);
                    lines_free(&l);
                    return ret;
                }
    }
    lines_free(&l);
    if (!def) def = "";
    len = strlen(def);
    while (len && def[len - 1] == ' ') len--;
    return put_string(buf, size, def, len);
}

static int32_t write_profile_string(const char *app, const char *key, const char *value, const char *file);

EXPORT int32_t WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    int32_t ret = write_profile_string(app, key, value, file);
    vb_byref_fixup(app);
    vb_byref_fixup(key);
    vb_byref_fixup(value);
    vb_byref_fixup(file);
    return ret;
}

static int32_t write_profile_string(const char *app, const char *key, const char *value, const char *file)
{
    lines_t l = {0};
    const char *k, *v;
    size_t klen, vlen;
    if (!app || !file) return 0;
    read_lines(file, &l);

    int head = find_section(&l, app);
    if (!key) {
        /* NULL key: the section goes */
        if (head >= 0) {
            int end = section_end(&l, head);
            while (end > head) lines_remove(&l, --end);
        }
    } else {
        int found = -1, end = head >= 0 ? section_end(&l, head) : -1;
        for (int i = head + 1; head >= 0 && i < end; i++)
            if (key_value(l.v[i], &k, &klen, &v, &vlen) && same(k, klen, key)) { found = i; break; }
        if (!value) {
            /* NULL value: the key goes */
            if (found >= 0) lines_remove(&l, found);
        } else {
            char *line = malloc(strlen(key) + strlen(value) + 2);
            sprintf(line, "%s=%s", key, value);
            if (found >= 0) {
                free(l.v[found]);
                l.v[found] = line;
            } else if (head >= 0) {
                /* after the section's last key, before blank lines that part it from the next */
                while (end > head + 1 && l.v[end - 1][strspn(l.v[end - 1], " \t")] == 0) end--;
                lines_insert(&l, end, line);
            } else {
                char *sec = malloc(strlen(app) + 3);
                sprintf(sec, "[%s]", app);
                lines_add(&l, sec);
                lines_add(&l, line);
            }
        }
    }
    int ok = write_lines(file, &l);
    lines_free(&l);
    return ok;
}

EXPORT void Sleep(uint32_t ms)
{
    usleep((useconds_t)ms * 1000);
}

/* ---- winmm ---------------------------------------------------------------------------------- */

EXPORT uint32_t timeGetTime(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (uint32_t)((uint64_t)ts.tv_sec * 1000u + (uint64_t)ts.tv_nsec / 1000000u);
}

/* ---- user32 --------------------------------------------------------------------------------- */

EXPORT intptr_t SendMessage(void *hwnd, uint32_t msg, intptr_t wparam, intptr_t lparam)
{
    return 0;
}

EXPORT int32_t GetWindowLong(void *hwnd, int32_t index)
{
    return 0;
}

EXPORT int32_t SetWindowLong(void *hwnd, int32_t index, int32_t value)
{
    return 0;
}

EXPORT int32_t ShowScrollBar(void *hwnd, int32_t bar, int32_t show)
{
    return 1;
}

EXPORT void mouse_event(uint32_t flags, uint32_t dx, uint32_t dy, uint32_t data, uintptr_t extra)
{
}

/*
 * Stand-ins, for Mono on Linux, of the Windows DLL functions that the program declares:
 *   kernel32 WritePrivateProfileStringW and GetPrivateProfileStringW (INI files),
 *   shlwapi StrCmpLogicalW (Explorer's sort order),
 *   shell32 ShellExecuteA (opening an address with the desktop's opener, xdg-open).
 * src/App.config sends the program's Declares here with <dllmap>; Windows ignores it.
 * Mono passes every String argument as UTF-8 and copies a ByVal String buffer back after the call.
 * INI files keep their encoding: UTF-16 LE with a byte order mark (as the program makes them, and
 * for new files) or UTF-8. A backslash in a path is a separator.
 */
#define _GNU_SOURCE
#include <locale.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/wait.h>
#include <unistd.h>
#include <wctype.h>

extern char **environ;

/* ------------------------------------------------------------------ UTF-8 and UTF-16 */

/* Decodes one UTF-8 character at *s and moves *s past it. */
static unsigned int next_char(const char **s)
{
    const unsigned char *p = (const unsigned char *)*s;
    unsigned int c = p[0];
    int n = c < 0x80 ? 0 : c < 0xE0 ? 1 : c < 0xF0 ? 2 : 3;
    if (n) c &= 0x3F >> n;
    for (int i = 1; i <= n && (p[i] & 0xC0) == 0x80; i++, (*s)++) c = (c << 6) | (p[i] & 0x3F);
    (*s)++;
    return c;
}

static size_t put_utf8(char *out, unsigned int c)
{
    if (c < 0x80) { out[0] = (char)c; return 1; }
    if (c < 0x800) { out[0] = (char)(0xC0 | c >> 6); out[1] = (char)(0x80 | (c & 0x3F)); return 2; }
    if (c < 0x10000) {
        out[0] = (char)(0xE0 | c >> 12); out[1] = (char)(0x80 | ((c >> 6) & 0x3F));
        out[2] = (char)(0x80 | (c & 0x3F)); return 3;
    }
    out[0] = (char)(0xF0 | c >> 18); out[1] = (char)(0x80 | ((c >> 12) & 0x3F));
    out[2] = (char)(0x80 | ((c >> 6) & 0x3F)); out[3] = (char)(0x80 | (c & 0x3F)); return 4;
}

/* ------------------------------------------------------------------------ INI files */

typedef struct { char **lines; int count; int utf16; } ini_file;

static char *unix_path(const char *path)
{
    char *p = strdup(path);
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static void add_line(ini_file *f, const char *start, size_t len)
{
    if (len && start[len - 1] == '\r') len--;
    f->lines = realloc(f->lines, sizeof(char *) * (f->count + 1));
    f->lines[f->count] = strndup(start, len);
    f->count++;
}

/* Reads the file into UTF-8 lines; a missing or empty file gives no lines and UTF-16. */
static void ini_read(ini_file *f, const char *path)
{
    f->lines = NULL; f->count = 0; f->utf16 = 1;
    FILE *in = fopen(path, "rb");
    if (!in) return;
    fseek(in, 0, SEEK_END);
    long size = ftell(in);
    fseek(in, 0, SEEK_SET);
    unsigned char *raw = malloc(size + 2);
    size = (long)fread(raw, 1, size, in);
    fclose(in);
    char *text, *own = NULL;
    if (size >= 2 && raw[0] == 0xFF && raw[1] == 0xFE) {
        own = text = malloc(size * 2 + 1);
        size_t n = 0;
        for (long i = 2; i + 1 < size; i += 2) {
            unsigned int c = raw[i] | raw[i + 1] << 8;
            if (c >= 0xD800 && c < 0xDC00 && i + 3 < size) {
                unsigned int low = raw[i + 2] | raw[i + 3] << 8;
                c = 0x10000 + ((c - 0xD800) << 10) + (low - 0xDC00);
                i += 2;
            }
            n += put_utf8(text + n, c);
        }
        text[n] = 0;
    } else {
        f->utf16 = size == 0;
        raw[size] = 0;
        text = (char *)raw;
        if (size >= 3 && raw[0] == 0xEF && raw[1] == 0xBB && raw[2] == 0xBF) text += 3;
    }
    const char *start = text;
    for (const char *c = text; ; c++) {
        if (*c == '\n' || *c == 0) {
            if (*c || c > start) add_line(f, start, c - start);
            if (!*c) break;
            start = c + 1;
        }
    }
    free(own);
    free(raw);
}

static int ini_write(ini_file *f, const char *path)
{
    FILE *out = fopen(path, "wb");
    if (!out) return 0;
    if (f->utf16) fputs("\xFF\xFE", out);
    for (int i = 0; i < f->count; i++) {
        if (!f->utf16) { fputs(f->lines[i], out); fputs("\r\n", out); continue; }
        const char *s = f->lines[i];
        unsigned int line_end[] = { '\r', '\n', 0 };
        while (*s) {
            unsigned int c = next_char(&s);
            if (c >= 0x10000) {
                c -= 0x10000;
                unsigned int high = 0xD800 + (c >> 10), low = 0xDC00 + (c & 0x3FF);
                fputc(high & 0xFF, out); fputc(high >> 8, out);
                c = low;
            }
            fputc(c & 0xFF, out); fputc(c >> 8, out);
        }
        for (unsigned int *e = line_end; *e; e++) { fputc(*e, out); fputc(0, out); }
    }
    return fclose(out) == 0;
}

static void ini_free(ini_file *f)
{
    for (int i = 0; i < f->count; i++) free(f->lines[i]);
    free(f->lines);
}

/* Copies s without the white space around it. */
static char *trimmed(const char *s, size_t len)
{
    while (len && (*s == ' ' || *s == '\t')) { s++; len--; }
    while (len && (s[len - 1] == ' ' || s[len - 1] == '\t')) len--;
    return strndup(s, len);
}

/* The section's name when the line is a section header, else NULL. */
static char *section_name(const char *line)
{
    char *t = trimmed(line, strlen(line));
    char *end = strchr(t, ']');
    char *name = (t[0] == '[' && end) ? trimmed(t + 1, end - t - 1) : NULL;
    free(t);
    return name;
}

/* Finds the section's header line, or -1. */
static int find_section(ini_file *f, const char *section)
{
    for (int i = 0; i < f->count; i++) {
        char *name = section_name(f->lines[i]);
        int found = name && strcasecmp(name, section) == 0;
        free(name);
        if (found) return i;
    }
    return -1;
}

/* The line after the section's last line. */
static int section_end(ini_file *f, int header)
{
    int i = header + 1;
    for (; i < f->count; i++) {
        char *name = section_name(f->lines[i]);
        free(name);
        if (name) break;
    }
    return i;
}

/* Finds the key's line inside the section, or -1; sets *value to its value when found. */
static int find_key(ini_file *f, int header, const char *key, char **value)
{
    for (int i = header + 1, end = section_end(f, header); i < end; i++) {
        const char *eq = strchr(f->lines[i], '=');
        if (!eq) continue;
        char *name = trimmed(f->lines[i], eq - f->lines[i]);
        int found = strcasecmp(name, key) == 0;
        free(name);
        if (found) {
            if (value) *value = trimmed(eq + 1, strlen(eq + 1));
            return i;
        }
    }
    return -1;
}

static void remove_lines(ini_file *f, int from, int to)
{
    for (int i = from; i < to; i++) free(f->lines[i]);
    memmove(f->lines + from, f->lines + to, sizeof(char *) * (f->count - to));
    f->count -= to - from;
}

static void insert_line(ini_file *f, int at, char *line)
{
    f->lines = realloc(f->lines, sizeof(char *) * (f->count + 1));
    memmove(f->lines + at + 1, f->lines + at, sizeof(char *) * (f->count - at));
    f->lines[at] = line;
    f->count++;
}

static char *key_line(const char *key, const char *value)
{
    char *line = malloc(strlen(key) + strlen(value) + 2);
    sprintf(line, "%s=%s", key, value);
    return line;
}

/* A NULL key deletes the section, a NULL value deletes the key, else the key is written. */
int WritePrivateProfileStringW(const char *section, const char *key, const char *value, const char *file)
{
    if (!section || !file) return 1;
    char *path = unix_path(file);
    ini_file f;
    ini_read(&f, path);
    int header = find_section(&f, section);
    if (!key) {
        if (header >= 0) remove_lines(&f, header, section_end(&f, header));
    } else if (!value) {
        int line = header >= 0 ? find_key(&f, header, key, NULL) : -1;
        if (line >= 0) remove_lines(&f, line, line + 1);
    } else if (header < 0) {
        char *name = malloc(strlen(section) + 3);
        sprintf(name, "[%s]", section);
        insert_line(&f, f.count, name);
        insert_line(&f, f.count, key_line(key, value));
    } else {
        int line = find_key(&f, header, key, NULL);
        if (line >= 0) {
            free(f.lines[line]);
            f.lines[line] = key_line(key, value);
        } else {
            int at = section_end(&f, header);
            while (at > header + 1 && f.lines[at - 1][strspn(f.lines[at - 1], " \t")] == 0) at--;
            insert_line(&f, at, key_line(key, value));
        }
    }
    int ok = ini_write(&f, path);
    ini_free(&f);
    free(path);
    return ok;
}

/* Copies the key's value, or the default, into the buffer (cut to fit) and returns its length
   in characters. */
int GetPrivateProfileStringW(const char *section, const char *key, const char *def, char *buffer, int size, const char *file)
{
    if (!buffer || size <= 0) return 0;
    size_t capacity = strlen(buffer);
    char *value = NULL;
    if (section && key && file) {
        char *path = unix_path(file);
        ini_file f;
        ini_read(&f, path);
        int header = find_section(&f, section);
        if (header >= 0) find_key(&f, header, key, &value);
        ini_free(&f);
        free(path);
    }
    if (!value) value = trimmed(def ? def : "", def ? strlen(def) : 0);
    size_t len = strlen(value);
    if (len >= 2 && value[0] == '"' && value[len - 1] == '"') {
        memmove(value, value + 1, len - 2);
        value[len - 2] = 0;
    }
    const char *s = value;
    size_t bytes = 0;
    int chars = 0;
    while (*s && chars < size - 1) {
        const char *c = s;
        next_char(&s);
        if (bytes + (size_t)(s - c) > capacity) break;
        memcpy(buffer + bytes, c, s - c);
        bytes += s - c;
        chars++;
    }
    buffer[bytes] = 0;
    free(value);
    return chars;
}

/* ------------------------------------------------------------------- Explorer's sort order */

/* Digit runs compare as numbers, letters without regard to case. */
int StrCmpLogicalW(const char *a, const char *b)
{
    static locale_t utf8;
    if (!utf8) utf8 = newlocale(LC_CTYPE_MASK, "C.UTF-8", (locale_t)0);
    if (!a || !b) return a == b ? 0 : a ? 1 : -1;
    while (*a && *b) {
        if (*a >= '0' && *a <= '9' && *b >= '0' && *b <= '9') {
            while (*a == '0') a++;
            while (*b == '0') b++;
            size_t la = strspn(a, "0123456789"), lb = strspn(b, "0123456789");
            if (la != lb) return la < lb ? -1 : 1;
            int c = strncmp(a, b, la);
            if (c) return c < 0 ? -1 : 1;
            a += la; b += lb;
            continue;
        }
        unsigned int ca = next_char(&a), cb = next_char(&b);
        if (utf8) { ca = towlower_l(ca, utf8); cb = towlower_l(cb, utf8); }
        else { ca = towlower(ca); cb = towlower(cb); }
        if (ca != cb) return ca < cb ? -1 : 1;
    }
    return *a ? 1 : *b ? -1 : 0;
}

/* ------------------------------------------------------------------------------- Opening */

/* "open" hands the file or address to xdg-open; more than 32 means that it started. */
int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters, const char *directory, int show)
{
    if (!file || (operation && *operation && strcmp(operation, "open") != 0)) return 2;
    pid_t child = fork();
    if (child < 0) return 2;
    if (child == 0) {
        char *argv[] = { "xdg-open", (char *)file, NULL };
        pid_t opener;
        _exit(posix_spawnp(&opener, "xdg-open", NULL, NULL, argv, environ) == 0 ? 0 : 127);
    }
    int status;
    if (waitpid(child, &status, 0) == child && !(WIFEXITED(status) && WEXITSTATUS(status) == 0)) return 2;
    return 42;
}

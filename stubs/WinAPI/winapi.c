/* Stand-in for the Windows API (kernel32, user32) that SPICS declares with Declare/DllImport:
 * the private-profile (INI file) functions, GetLocaleInfoA, GetUserDefaultLCID and the window
 * calls. Built into libspicswinapi.so; Mono's <dllmap> (dllmap.config) sends "kernel32",
 * "kernel32.dll", "user32" and "user32.dll" here. Strings arrive as UTF-8 char* (Mono marshals
 * Ansi/Auto that way on Linux). Paths may use backslashes: they become slashes here, and a path
 * whose case differs from the disk is matched case-insensitively, as on Windows. */
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef unsigned int UINT;

/* ---------- paths ---------- */

/* Backslashes to slashes; each missing component is looked up without regard to case. */
static void fix_path(const char *in, char *out, size_t size)
{
    char tmp[4096], *p, *save = NULL;
    struct stat st;
    size_t i;
    snprintf(tmp, sizeof tmp, "%s", in ? in : "");
    for (i = 0; tmp[i]; i++) if (tmp[i] == '\\') tmp[i] = '/';
    if (stat(tmp, &st) == 0 || !*tmp) { snprintf(out, size, "%s", tmp); return; }
    out[0] = 0;
    if (tmp[0] == '/') snprintf(out, size, "/");
    for (p = strtok_r(tmp, "/", &save); p; p = strtok_r(NULL, "/", &save)) {
        char cand[4096];
        size_t n = strlen(out);
        snprintf(cand, sizeof cand, "%s%s%s", out, (n && out[n - 1] != '/') ? "/" : "", p);
        if (stat(cand, &st) != 0) {
            DIR *d = opendir(*out ? out : ".");
            struct dirent *e;
            if (d) {
                while ((e = readdir(d)) != NULL)
                    if (strcasecmp(e->d_name, p) == 0) {
                        snprintf(cand, sizeof cand, "%s%s%s", out, (n && out[n - 1] != '/') ? "/" : "", e->d_name);
                        break;
                    }
                closedir(d);
            }
        }
        snprintf(out, size, "%s", cand);
    }
}

/* ---------- INI file in memory ---------- */

typedef struct { char **lines; int count; const char *eol; } ini_t;

static void ini_load(const char *path, ini_t *ini)
{
    FILE *f = fopen(path, "rb");
    char *buf = NULL, *p, *start;
    long len = 0;
    ini->lines = NULL; ini->count = 0; ini->eol = "\r\n";
    if (!f) return;
    fseek(f, 0, SEEK_END); len = ftell(f); fseek(f, 0, SEEK_SET);
    buf = malloc(len + 1);
    len = (long)fread(buf, 1, len, f);
    buf[len] = 0;
    fclose(f);
    if (len && !strstr(buf, "\r\n") && strchr(buf, '\n')) ini->eol = "\n";
    p = buf;
    if ((unsigned char)p[0] == 0xEF && (unsigned char)p[1] == 0xBB && (unsigned char)p[2] == 0xBF) p += 3;
    for (start = p; ; p++) {
        if (*p == '\n' || *p == 0) {
            size_t n = p - start;
            if (*p == 0 && n == 0) break;
            if (n && start[n - 1] == '\r') n--;
            ini->lines = realloc(ini->lines, sizeof(char *) * (ini->count + 1));
            ini->lines[ini->count] = strndup(start, n);
            ini->count++;
            if (*p == 0) break;
            start = p + 1;
        }
    }
    free(buf);
}

static void ini_free(ini_t *ini)
{
    int i;
    for (i = 0; i < ini->count; i++) free(ini->lines[i]);
    free(ini->lines);
}

static int ini_save(const char *path, ini_t *ini)
{
    FILE *f = fopen(path, "wb");
    int i;
    if (!f) return 0;
    for (i = 0; i < ini->count; i++) fprintf(f, "%s%s", ini->lines[i], ini->eol);
    fclose(f);
    return 1;
}

/* Copy of s without leading/trailing white space. */
static char *trim_dup(const char *s, size_t n)
{
    while (n && isspace((unsigned char)*s)) { s++; n--; }
    while (n && isspace((unsigned char)s[n - 1])) n--;
    return strndup(s, n);
}

/* Section name of a "[name]" line (malloc'd), or NULL. */
static char *section_of(const char *line)
{
    const char *s = line, *e;
    while (isspace((unsigned char)*s)) s++;
    if (*s != '[') return NULL;
    e = strchr(s, ']');
    if (!e) e = s + strlen(s);
    return trim_dup(s + 1, e - s - 1);
}

/* Key of a "key=value" line (malloc'd) and where its value starts, or NULL for other lines. */
static char *key_of(const char *line, const char **value)
{
    const char *s = line, *eq;
    while (isspace((unsigned char)*s)) s++;
    if (*s == ';' || *s == '[' || *s == 0) return NULL;
    eq = strchr(s, '=');
    if (!eq) { if (value) *value = NULL; return trim_dup(s, strlen(s)); }
    if (value) *value = eq + 1;
    return trim_dup(s, eq - s);
}

/* Index of the line of section `name`, or -1. End of the section (next header or end) in *end. */
static int find_section(ini_t *ini, const char *name, int *end)
{
    int i, at = -1;
    for (i = 0; i < ini->count; i++) {
        char *sec = section_of(ini->lines[i]);
        if (sec) {
            if (at >= 0) { free(sec); break; }
            if (strcasecmp(sec, name) == 0) at = i;
            free(sec);
        }
    }
    if (end) *end = i;
    return at;
}

static int find_key(ini_t *ini, int from, int to, const char *key, const char **value)
{
    int i;
    for (i = from + 1; i < to; i++) {
        const char *v = NULL;
        char *k = key_of(ini->lines[i], &v);
        if (k) {
            int hit = strcasecmp(k, key) == 0;
            free(k);
            if (hit) { if (value) *value = v; return i; }
        }
    }
    return -1;
}

/* Adds s and its NUL to a double-NUL list in buf; returns 0 when it no longer fits. */
static int list_add(char *buf, UINT size, UINT *pos, const char *s)
{
    size_t n = strlen(s);
    if (size < 2) return 0;
    if (*pos + n + 2 > size) {
        size_t room = size - 2 - *pos;
        memcpy(buf + *pos, s, room);
        *pos += room;
        buf[*pos] = 0; buf[*pos + 1] = 0;
        *pos = size - 2;
        return 0;
    }
    memcpy(buf + *pos, s, n + 1);
    *pos += n + 1;
    buf[*pos] = 0;
    return 1;
}

static UINT copy_out(char *buf, UINT size, const char *s)
{
    size_t n = strlen(s);
    if (!buf || size == 0) return 0;
    if (n > size - 1) n = size - 1;
    memcpy(buf, s, n);
    buf[n] = 0;
    return (UINT)n;
}

/* ---------- kernel32: private profile ---------- */

UINT GetPrivateProfileSectionNames(char *buf, UINT size, const char *file)
{
    char path[4096];
    ini_t ini;
    UINT pos = 0;
    int i;
    if (!buf || size == 0) return 0;
    buf[0] = 0; if (size > 1) buf[1] = 0;
    fix_path(file, path, sizeof path);
    ini_load(path, &ini);
    for (i = 0; i < ini.count; i++) {
        char *sec = section_of(ini.lines[i]);
        if (sec) {
            int ok = list_add(buf, size, &pos, sec);
            free(sec);
            if (!ok) break;
        }
    }
    ini_free(&ini);
    return pos;
}

UINT GetPrivateProfileSection(const char *app, char *buf, UINT size, const char *file)
{
    char path[4096];
    ini_t ini;
    UINT pos = 0;
    int i, at, end;
    if (!buf || size == 0) return 0;
    buf[0] = 0; if (size > 1) buf[1] = 0;
    fix_path(file, path, sizeof path);
    ini_load(path, &ini);
    at = app ? find_section(&ini, app, &end) : -1;
    for (i = at + 1; at >= 0 && i < end; i++) {
        const char *v = NULL;
        char *k = key_of(ini.lines[i], &v), *line;
        int ok;
        if (!k) continue;
        if (v) {
            char *val = trim_dup(v, strlen(v));
            line = malloc(strlen(k) + strlen(val) + 2);
            sprintf(line, "%s=%s", k, val);
            free(val);
        } else line = strdup(k);
        ok = list_add(buf, size, &pos, line);
        free(line); free(k);
        if (!ok) break;
    }
    ini_free(&ini);
    return pos;
}

UINT GetPrivateProfileString(const char *app, const char *key, const char *def,
                             char *buf, UINT size, const char *file)
{
    char path[4096];
    ini_t ini;
    UINT pos = 0, ret;
    int i, at, end, k;
    const char *v = NULL;
    if (!buf || size == 0) return 0;
    fix_path(file, path, sizeof path);
    ini_load(path, &ini);
    if (!app || !key) {
        /* NULL section: list of sections; NULL key: list of the section's keys */
        buf[0] = 0; if (size > 1) buf[1] = 0;
        if (!app) {
            ini_free(&ini);
            return GetPrivateProfileSectionNames(buf, size, file);
        }
        at = find_section(&ini, app, &end);
        for (i = at + 1; at >= 0 && i < end; i++) {
            char *kk = key_of(ini.lines[i], NULL);
            int ok;
            if (!kk) continue;
            ok = list_add(buf, size, &pos, kk);
            free(kk);
            if (!ok) break;
        }
        ini_free(&ini);
        return pos;
    }
    at = find_section(&ini, app, &end);
    k = at >= 0 ? find_key(&ini, at, end, key, &v) : -1;
    if (k >= 0 && v) {
        char *val = trim_dup(v, strlen(v));
        size_t n = strlen(val);
        if (n >= 2 && ((val[0] == '"' && val[n - 1] == '"') || (val[0] == '\'' && val[n - 1] == '\''))) {
            memmove(val, val + 1, n - 2);
            val[n - 2] = 0;
        }
        ret = copy_out(buf, size, val);
        free(val);
    } else if (k >= 0) {
        ret = copy_out(buf, size, "");
    } else {
        char *d = trim_dup(def ? def : "", def ? strlen(def) : 0);
        ret = copy_out(buf, size, d);
        free(d);
    }
    ini_free(&ini);
    return ret;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    char path[4096];
    ini_t ini;
    int at, end, k, ok, i;
    char *line;
    if (!app) return 0;
    fix_path(file, path, sizeof path);
    ini_load(path, &ini);
    at = find_section(&ini, app, &end);
    if (!key) {                                   /* delete the section */
        if (at >= 0) {
            for (i = at; i < end; i++) free(ini.lines[i]);
            memmove(ini.lines + at, ini.lines + end, sizeof(char *) * (ini.count - end));
            ini.count -= end - at;
        }
    } else {
        k = at >= 0 ? find_key(&ini, at, end, key, NULL) : -1;
        if (!value) {                             /* delete the key */
            if (k >= 0) {
                free(ini.lines[k]);
                memmove(ini.lines + k, ini.lines + k + 1, sizeof(char *) * (ini.count - k - 1));
                ini.count--;
            }
        } else {
            line = malloc(strlen(key) + strlen(value) + 2);
            sprintf(line, "%s=%s", key, value);
            if (k >= 0) {
                free(ini.lines[k]);
                ini.lines[k] = line;
            } else {
                int add = at >= 0 ? 1 : 2;
                ini.lines = realloc(ini.lines, sizeof(char *) * (ini.count + add));
                if (at < 0) {
                    ini.lines[ini.count] = malloc(strlen(app) + 3);
                    sprintf(ini.lines[ini.count], "[%s]", app);
                    ini.lines[ini.count + 1] = line;
                } else {
                    /* after the section's last non-empty line */
                    int pos = end;
                    while (pos > at + 1 && ini.lines[pos - 1][strspn(ini.lines[pos - 1], " \t")] == 0) pos--;
                    memmove(ini.lines + pos + 1, ini.lines + pos, sizeof(char *) * (ini.count - pos));
                    ini.lines[pos] = line;
                }
                ini.count += add;
            }
        }
    }
    ok = ini_save(path, &ini);
    ini_free(&ini);
    return ok;
}

/* ---------- kernel32: locale ---------- */

static const char *user_locale(void)
{
    const char *s = getenv("LC_ALL");
    if (!s || !*s) s = getenv("LC_MESSAGES");
    if (!s || !*s) s = getenv("LANG");
    return s ? s : "";
}

int GetUserDefaultLCID(void)
{
    return strncasecmp(user_locale(), "ja", 2) == 0 ? 1041 : 1033;
}

/* LCType 0x1002 (LOCALE_SENGCOUNTRY) and 0x1001 (LOCALE_SENGLANGUAGE) are answered; the
 * result counts the terminating NUL, 0 when the buffer is too small. cch 0 asks the size. */
int GetLocaleInfoA(int locale, int type, char *buf, int cch)
{
    int ja = (locale == 1041) || ((locale == 0x800 || locale == 0x400) && GetUserDefaultLCID() == 1041);
    const char *s;
    int n;
    switch (type & 0xFFFF) {
    case 0x1001: s = ja ? "Japanese" : "English"; break;
    case 0x1002: s = ja ? "Japan" : "United States"; break;
    default: return 0;
    }
    n = (int)strlen(s) + 1;
    if (cch == 0) return n;
    if (!buf || cch < n) return 0;
    memcpy(buf, s, n);
    return n;
}

int GetLocaleInfo(int locale, int type, char *buf, int cch) { return GetLocaleInfoA(locale, type, buf, cch); }

/* ---------- user32: no windows of other programs to find here ---------- */

int FindWindowA(const char *cls, const char *title) { (void)cls; (void)title; return 0; }
int FindWindow(const char *cls, const char *title) { return FindWindowA(cls, title); }
int SetForegroundWindow(void *hwnd) { return hwnd != 0; }
int ShowWindowAsync(void *hwnd, void *cmd) { (void)cmd; return hwnd != 0; }
int IsIconic(void *hwnd) { (void)hwnd; return 0; }
int HideCaret(void *hwnd) { return hwnd != 0; }

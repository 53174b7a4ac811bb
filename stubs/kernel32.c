/* Stand-in for the Windows private-profile API of kernel32.dll (GetPrivateProfileString,
 * GetPrivateProfileSection, WritePrivateProfileString), which cIni calls and this machine lacks.
 * Built by the build as libkernel32.so beside each program; Mono reaches it through the dllmap in
 * the program's .exe.config. INI files are UTF-8; strings arrive as UTF-8; the program's
 * backslashes in file names become slashes. Sections and keys match without regard to case, and a
 * value in quotes is read without them, as Windows does. */
#include <iconv.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { char **line; int n; } ini_t;

static char *unix_path(const char *file) {
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s) {
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) *--e = 0;
    return s;
}

static void ini_load(ini_t *ini, const char *file) {
    char *path = unix_path(file), buf[65536];
    FILE *f = fopen(path, "r");
    ini->line = NULL; ini->n = 0;
    free(path);
    if (!f) return;
    while (fgets(buf, sizeof buf, f)) {
        ini->line = realloc(ini->line, sizeof(char *) * (ini->n + 1));
        ini->line[ini->n++] = strdup(trim(buf));
    }
    fclose(f);
}

static int ini_save(ini_t *ini, const char *file) {
    char *path = unix_path(file);
    FILE *f = fopen(path, "w");
    int i;
    free(path);
    if (!f) return 0;
    for (i = 0; i < ini->n; i++) fprintf(f, "%s\r\n", ini->line[i]);
    return fclose(f) == 0;
}

static void ini_free(ini_t *ini) {
    int i;
    for (i = 0; i < ini->n; i++) free(ini->line[i]);
    free(ini->line);
}

/* The index of the section's header line, or -1; *end gets the index after its last line. */
static int find_section(ini_t *ini, const char *app, int *end) {
    int i, start = -1;
    size_t len = strlen(app);
    for (i = 0; i < ini->n; i++) {
        char *l = ini->line[i];
        if (l[0] != '[') continue;
        if (start >= 0) break;
        if (strlen(l) == len + 2 && l[len + 1] == ']' && strncasecmp(l + 1, app, len) == 0) start = i;
    }
    *end = i;
    return start;
}

/* The index of the key's line within [from, to), or -1; *value points at its value. */
static int find_key(ini_t *ini, int from, int to, const char *key, char **value) {
    int i;
    for (i = from; i < to; i++) {
        char *eq = strchr(ini->line[i], '='), name[4096];
        size_t len;
        if (!eq || ini->line[i][0] == ';') continue;
        len = (size_t)(eq - ini->line[i]);
        if (len >= sizeof name) continue;
        memcpy(name, ini->line[i], len); name[len] = 0;
        if (strcasecmp(trim(name), key) == 0) { *value = trim(eq + 1); return i; }
    }
    return -1;
}

unsigned int GetPrivateProfileString(const char *app, const char *key, const char *def,
                                     char *ret, unsigned int size, const char *file) {
    ini_t ini;
    int end, start;
    char *value = NULL;
    const char *src = def ? def : "";
    unsigned int len;
    if (size == 0) return 0;
    ini_load(&ini, file);
    start = find_section(&ini, app, &end);
    if (start >= 0 && find_key(&ini, start + 1, end, key, &value) >= 0) src = value;
    len = (unsigned int)strlen(src);
    if (len >= 2 && (src[0] == '"' || src[0] == '\'') && src[len - 1] == src[0]) { src++; len -= 2; }  /* quotes are dropped */
    if (len > size - 1) len = size - 1;
    memcpy(ret, src, len); ret[len] = 0;
    ini_free(&ini);
    return len;
}

/* Fills ret with the section's "key=value" entries as UTF-16LE, each ending in a null, and one
 * more null at the end, within size characters (as on Windows, not bytes); returns the count of
 * characters, the final null left out. */
unsigned int GetPrivateProfileSection(const char *app, char *ret, unsigned int size, const char *file) {
    ini_t ini;
    int i, end, start;
    size_t left = (size_t)size * 2 - 2;
    char *out = ret;
    iconv_t cd = iconv_open("UTF-16LE", "UTF-8");
    ini_load(&ini, file);
    start = find_section(&ini, app, &end);
    for (i = start + 1; start >= 0 && i < end; i++) {
        char *in = ini.line[i], *save = out;
        size_t inleft = strlen(in), saveleft = left;
        if (!strchr(in, '=') || in[0] == ';') continue;
        if (iconv(cd, &in, &inleft, &out, &left) == (size_t)-1 || left < 4) {
            out = save; left = saveleft;
            break;
        }
        *out++ = 0; *out++ = 0; left -= 2;
    }
    out[0] = 0; out[1] = 0;
    iconv_close(cd);
    ini_free(&ini);
    return (unsigned int)((out - ret) / 2);
}

int WritePrivateProfileString(const char *app, const char *key, const char *str, const char *file) {
    ini_t ini;
    int end, start, at, i, ok;
    char *value, *entry = NULL;
    ini_load(&ini, file);
    start = find_section(&ini, app, &end);
    if (!key) {                                   /* Nothing as the key deletes the section */
        if (start >= 0) {
            for (i = start; i < end; i++) free(ini.line[i]);
            memmove(ini.line + start, ini.line + end, sizeof(char *) * (ini.n - end));
            ini.n -= end - start;
        }
    } else {
        at = start >= 0 ? find_key(&ini, start + 1, end, key, &value) : -1;
        if (str) {
            entry = malloc(strlen(key) + strlen(str) + 2);
            sprintf(entry, "%s=%s", key, str);
        }
        if (at >= 0) {                            /* replace, or Nothing as the value deletes */
            free(ini.line[at]);
            if (entry) ini.line[at] = entry;
            else { memmove(ini.line + at, ini.line + at + 1, sizeof(char *) * (ini.n - at - 1)); ini.n--; }
        } else if (entry) {
            ini.line = realloc(ini.line, sizeof(char *) * (ini.n + 2));
            if (start < 0) {
                char *head = malloc(strlen(app) + 3);
                sprintf(head, "[%s]", app);
                ini.line[ini.n++] = head;
                end = ini.n;
            }
            while (end > start + 1 && ini.line[end - 1][0] == 0) end--;
            memmove(ini.line + end + 1, ini.line + end, sizeof(char *) * (ini.n - end));
            ini.line[end] = entry;
            ini.n++;
        }
    }
    ok = ini_save(&ini, file);
    ini_free(&ini);
    return ok;
}

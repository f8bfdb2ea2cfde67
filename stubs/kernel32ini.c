/* Stand-in for KERNEL32.DLL's GetPrivateProfileStringA and WritePrivateProfileStringA, declared in
   src/modIniFile.vb and mapped here by the dllmap in src/App.config. It works on real INI files:
   sections and keys (case-insensitive), the default when the key or the file is missing, replacing
   a value, adding a key or a section, creating the file. A backslash in the path is a directory
   separator, as on Windows. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef struct { char **line; int count; int crlf; } ini_t;

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = '\0';
    return s;
}

static void ini_load(const char *path, ini_t *ini)
{
    char *p = unix_path(path), buf[4096];
    FILE *f = fopen(p, "rb");
    ini->line = NULL; ini->count = 0; ini->crlf = 1;
    free(p);
    if (!f) return;
    ini->crlf = 0;
    while (fgets(buf, sizeof buf, f)) {
        size_t n = strlen(buf);
        if (n && buf[n - 1] == '\n') buf[--n] = '\0';
        if (n && buf[n - 1] == '\r') { buf[--n] = '\0'; ini->crlf = 1; }
        ini->line = realloc(ini->line, (ini->count + 1) * sizeof(char *));
        ini->line[ini->count++] = strdup(buf);
    }
    fclose(f);
}

static void ini_free(ini_t *ini)
{
    int i;
    for (i = 0; i < ini->count; i++) free(ini->line[i]);
    free(ini->line);
}

/* Index of the line "[section]", or -1. */
static int find_section(ini_t *ini, const char *section)
{
    int i;
    for (i = 0; i < ini->count; i++) {
        char tmp[4096], *t;
        strncpy(tmp, ini->line[i], sizeof tmp - 1); tmp[sizeof tmp - 1] = '\0';
        t = trim(tmp);
        if (*t == '[' && t[strlen(t) - 1] == ']') {
            t[strlen(t) - 1] = '\0';
            if (strcasecmp(trim(t + 1), section) == 0) return i;
        }
    }
    return -1;
}

/* Index of the line "key=value" in the section starting at line sec, or -1; *end gets the line
   after the section's last key. The value (trimmed) is copied to value when it is not NULL. */
static int find_key(ini_t *ini, int sec, const char *key, int *end, char *value, size_t size)
{
    int i;
    *end = sec + 1;
    for (i = sec + 1; i < ini->count; i++) {
        char tmp[4096], *t, *eq;
        strncpy(tmp, ini->line[i], sizeof tmp - 1); tmp[sizeof tmp - 1] = '\0';
        t = trim(tmp);
        if (*t == '[') break;
        if (*t == '\0' || *t == ';') continue;
        *end = i + 1;
        eq = strchr(t, '=');
        if (!eq) continue;
        *eq = '\0';
        if (strcasecmp(trim(t), key) == 0) {
            if (value) {
                char *v = trim(eq + 1);
                size_t n = strlen(v);
                if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) { v[n - 1] = '\0'; v++; }
                strncpy(value, v, size - 1); value[size - 1] = '\0';
            }
            return i;
        }
    }
    return -1;
}

static unsigned copy_out(const char *s, char *ret, unsigned size)
{
    unsigned n = (unsigned)strlen(s);
    if (size == 0) return 0;
    if (n > size - 1) n = size - 1;
    memcpy(ret, s, n);
    ret[n] = '\0';
    return n;
}

unsigned GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                  char *ret, unsigned size, const char *file)
{
    ini_t ini;
    int sec, end;
    char value[4096], defval[4096];
    unsigned n;

    strncpy(defval, def ? def : "", sizeof defval - 1); defval[sizeof defval - 1] = '\0';
    ini_load(file, &ini);
    sec = app ? find_section(&ini, app) : -1;
    if (sec >= 0 && key && find_key(&ini, sec, key, &end, value, sizeof value) >= 0)
        n = copy_out(value, ret, size);
    else
        n = copy_out(trim(defval), ret, size);
    ini_free(&ini);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *str, const char *file)
{
    ini_t ini;
    int sec, end, at, i;
    char *p, *entry;
    FILE *f;

    if (!app || !key || !str) return 0;
    ini_load(file, &ini);
    entry = malloc(strlen(key) + strlen(str) + 2);
    sprintf(entry, "%s=%s", key, str);
    sec = find_section(&ini, app);
    if (sec < 0) {
        char *head = malloc(strlen(app) + 3);
        sprintf(head, "[%s]", app);
        ini.line = realloc(ini.line, (ini.count + 2) * sizeof(char *));
        ini.line[ini.count++] = head;
        ini.line[ini.count++] = entry;
    } else if ((at = find_key(&ini, sec, key, &end, NULL, 0)) >= 0) {
        free(ini.line[at]);
        ini.line[at] = entry;
    } else {
        ini.line = realloc(ini.line, (ini.count + 1) * sizeof(char *));
        memmove(&ini.line[end + 1], &ini.line[end], (ini.count - end) * sizeof(char *));
        ini.line[end] = entry;
        ini.count++;
    }
    p = unix_path(file);
    f = fopen(p, "wb");
    free(p);
    if (!f) { ini_free(&ini); return 0; }
    for (i = 0; i < ini.count; i++)
        fprintf(f, "%s%s", ini.line[i], ini.crlf ? "\r\n" : "\n");
    fclose(f);
    ini_free(&ini);
    return 1;
}

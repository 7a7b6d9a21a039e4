/* Stand-in for the INI functions of Windows' kernel32 (GetPrivateProfileString, WritePrivateProfileString) that
 * 005's INI.vb calls: reads and writes the INI file for real. Built as libkernel32profile.so and mapped for Mono by
 * <dllmap> in solriBex.exe.config. Paths may use backslashes and any letter case, as on Windows. */
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef struct { char **v; int n, cap; } lines_t;

static void add_line(lines_t *l, const char *s, size_t len)
{
    if (l->n == l->cap) { l->cap = l->cap ? l->cap * 2 : 64; l->v = realloc(l->v, l->cap * sizeof(char *)); }
    l->v[l->n] = malloc(len + 1);
    memcpy(l->v[l->n], s, len);
    l->v[l->n][len] = 0;
    l->n++;
}

static void free_lines(lines_t *l)
{
    for (int i = 0; i < l->n; i++) free(l->v[i]);
    free(l->v);
}

/* Backslashes become slashes; each path part that does not exist is looked up without regard to case. */
static char *map_path(const char *name)
{
    char *p = strdup(name), *out;
    struct stat st;
    for (char *c = p; *c; c++) if (*c == '\\') *c = '/';
    if (stat(p, &st) == 0) return p;
    out = calloc(strlen(p) + 2, 1);
    char *save = NULL, *part = strtok_r(p, "/", &save);
    if (name[0] == '/' || name[0] == '\\') strcpy(out, "/");
    while (part) {
        char trial[4096];
        snprintf(trial, sizeof trial, "%s%s%s", out, (*out && out[strlen(out) - 1] != '/') ? "/" : "", part);
        if (stat(trial, &st) != 0) {
            DIR *d = opendir(*out ? out : ".");
            struct dirent *e;
            if (d) {
                while ((e = readdir(d)) != NULL)
                    if (strcasecmp(e->d_name, part) == 0) {
                        snprintf(trial, sizeof trial, "%s%s%s", out, (*out && out[strlen(out) - 1] != '/') ? "/" : "", e->d_name);
                        break;
                    }
                closedir(d);
            }
        }
        out = realloc(out, strlen(trial) + 2);
        strcpy(out, trial);
        part = strtok_r(NULL, "/", &save);
    }
    free(p);
    return out;
}

static int crlf = 1;

static void read_file(const char *path, lines_t *l)
{
    FILE *f = fopen(path, "rb");
    crlf = 1;
    if (!f) return;
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *buf = malloc(size + 1);
    size = (long)fread(buf, 1, size, f);
    buf[size] = 0;
    fclose(f);
    crlf = strstr(buf, "\r\n") != NULL || strchr(buf, '\n') == NULL;
    char *s = buf;
    if (size >= 3 && (unsigned char)s[0] == 0xEF && (unsigned char)s[1] == 0xBB && (unsigned char)s[2] == 0xBF) s += 3;
    while (*s) {
        char *e = strchr(s, '\n');
        size_t len = e ? (size_t)(e - s) : strlen(s);
        size_t keep = len;
        if (keep && s[keep - 1] == '\r') keep--;
        add_line(l, s, keep);
        if (!e) break;
        s = e + 1;
    }
    free(buf);
}

static void trim(const char **b, const char **e)
{
    while (*b < *e && isspace((unsigned char)**b)) (*b)++;
    while (*e > *b && isspace((unsigned char)(*e)[-1])) (*e)--;
}

/* Section name of a "[name]" line, else NULL. */
static int section_of(const char *line, const char **b, const char **e)
{
    const char *s = line, *end = line + strlen(line);
    trim(&s, &end);
    if (s >= end || *s != '[') return 0;
    const char *close = memchr(s, ']', end - s);
    if (!close) return 0;
    *b = s + 1; *e = close;
    trim(b, e);
    return 1;
}

/* Key and value of a "key=value" line. */
static int key_of(const char *line, const char **kb, const char **ke, const char **vb, const char **ve)
{
    const char *eq = strchr(line, '=');
    const char *s = line;
    while (isspace((unsigned char)*s)) s++;
    if (!eq || *s == ';' || *s == '#') return 0;
    *kb = line; *ke = eq;
    trim(kb, ke);
    *vb = eq + 1; *ve = line + strlen(line);
    trim(vb, ve);
    return 1;
}

static int same(const char *b, const char *e, const char *name)
{
    size_t len = (size_t)(e - b);
    return strlen(name) == len && strncasecmp(b, name, len) == 0;
}

static unsigned int copy_out(char *dst, unsigned int size, const char *b, const char *e)
{
    if (!dst || size == 0) return 0;
    size_t len = (size_t)(e - b);
    if (len > size - 1) len = size - 1;
    memcpy(dst, b, len);
    dst[len] = 0;
    return (unsigned int)len;
}

unsigned int GetPrivateProfileString(const char *app, const char *key, const char *def, char *ret, unsigned int size, const char *file)
{
    lines_t l = {0};
    char *path = map_path(file ? file : "win.ini");
    const char *found_b = NULL, *found_e = NULL;
    int in = 0;
    read_file(path, &l);
    for (int i = 0; app && key && i < l.n; i++) {
        const char *b, *e, *vb, *ve;
        if (section_of(l.v[i], &b, &e)) { in = same(b, e, app); continue; }
        if (in && key_of(l.v[i], &b, &e, &vb, &ve) && same(b, e, key)) {
            if (ve - vb >= 2 && (*vb == '"' || *vb == '\'') && ve[-1] == *vb) { vb++; ve--; }
            found_b = vb; found_e = ve;
            break;
        }
    }
    unsigned int n;
    if (found_b) n = copy_out(ret, size, found_b, found_e);
    else {
        const char *db = def ? def : "", *de = db + strlen(db);
        while (de > db && isspace((unsigned char)de[-1])) de--;
        n = copy_out(ret, size, db, de);
    }
    free_lines(&l);
    free(path);
    return n;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *ret, unsigned int size, const char *file)
{
    return GetPrivateProfileString(app, key, def, ret, size, file);
}

/* Sets key=value in the section (made when missing); a NULL value removes the key, a NULL key the section. */
int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    if (!app || !file) return 0;
    lines_t l = {0}, out = {0};
    char *path = map_path(file);
    read_file(path, &l);
    int in = 0, seen = 0, done = 0;
    for (int i = 0; i < l.n; i++) {
        const char *b, *e, *vb, *ve;
        if (section_of(l.v[i], &b, &e)) {
            if (in && !done && key && value) { /* key not in the section: append after its last entry */
                char line[8192];
                snprintf(line, sizeof line, "%s=%s", key, value);
                add_line(&out, line, strlen(line));
                done = 1;
            }
            in = same(b, e, app);
            if (in) seen = 1;
            if (in && !key) continue;
        } else if (in) {
            if (!key) continue;
            if (key_of(l.v[i], &b, &e, &vb, &ve) && same(b, e, key)) {
                if (value && !done) {
                    char line[8192];
                    snprintf(line, sizeof line, "%.*s=%s", (int)(e - b), b, value);
                    add_line(&out, line, strlen(line));
                }
                done = 1;
                continue;
            }
        }
        add_line(&out, l.v[i], strlen(l.v[i]));
    }
    if (key && value && !done) {
        char line[8192];
        if (!seen) {
            if (out.n && out.v[out.n - 1][0]) add_line(&out, "", 0);
            snprintf(line, sizeof line, "[%s]", app);
            add_line(&out, line, strlen(line));
        }
        snprintf(line, sizeof line, "%s=%s", key, value);
        add_line(&out, line, strlen(line));
    }
    FILE *f = fopen(path, "wb");
    int ok = f != NULL;
    for (int i = 0; f && i < out.n; i++) fprintf(f, "%s%s", out.v[i], crlf ? "\r\n" : "\n");
    if (f) fclose(f);
    free_lines(&l);
    free_lines(&out);
    free(path);
    return ok;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    return WritePrivateProfileString(app, key, value, file);
}

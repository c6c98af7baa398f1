/* Stand-in for the three INI calls of Windows' KERNEL32.DLL that ANTcont declares
 * (GetPrivateProfileString, GetPrivateProfileInt, WritePrivateProfileString), for Mono on
 * Linux. src/App.config maps KERNEL32.DLL here. Section and key names match without regard to
 * case, the default answers when the file, section or key is missing, and "\" in the file name
 * is a path separator. Strings arrive as UTF-8. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

/* The file's text, or NULL when it can't be read. */
static char *load(const char *name, char *path)
{
    size_t n = strlen(name) < 4095 ? strlen(name) : 4095;
    for (size_t i = 0; i < n; i++)
        path[i] = name[i] == '\\' ? '/' : name[i];
    path[n] = 0;
    FILE *f = fopen(path, "rb");
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *text = malloc(size + 1);
    text[fread(text, 1, size, f)] = 0;
    fclose(f);
    return text;
}

/* The line [start, end) without its blanks at both ends. */
static void trim(const char **start, const char **end)
{
    while (*start < *end && isspace((unsigned char)**start))
        (*start)++;
    while (*end > *start && isspace((unsigned char)(*end)[-1]))
        (*end)--;
}

static int same(const char *a, size_t len, const char *b)
{
    return strlen(b) == len && strncasecmp(a, b, len) == 0;
}

/* Finds the key in the section. On success *value and *vend hold the value; *line and *lend hold
 * the key's whole line. Without the key, *line is where a new key goes (after the section's last
 * entry) and the result is 0; without the section, *line is NULL. */
static int find(char *text, const char *app, const char *key, char **line, char **lend,
                const char **value, const char **vend)
{
    int inside = 0;
    *line = NULL;
    for (char *p = text; *p; ) {
        char *e = strchr(p, '\n');
        char *next = e ? e + 1 : p + strlen(p);
        const char *s = p, *t = e ? e : next;
        trim(&s, &t);
        if (s < t && *s == '[') {
            const char *c = memchr(s, ']', t - s);
            const char *ns = s + 1, *ne = c ? c : t;
            trim(&ns, &ne);
            inside = same(ns, ne - ns, app);
            if (inside)
                *line = next;
        } else if (inside && s < t && *s != ';') {
            const char *eq = memchr(s, '=', t - s);
            const char *ks = s, *ke = eq ? eq : t;
            trim(&ks, &ke);
            *line = next;
            if (eq && same(ks, ke - ks, key)) {
                *line = p;
                *lend = next;
                *value = eq + 1;
                *vend = t;
                trim(value, vend);
                return 1;
            }
        }
        p = next;
    }
    return 0;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf,
                            int size, const char *file)
{
    char path[4096], *line, *lend;
    const char *value, *vend;
    char *text = load(file, path);
    if (!text || !find(text, app, key, &line, &lend, &value, &vend)) {
        value = def ? def : "";
        vend = value + strlen(value);
    }
    int n = 0;
    if (size > 0) {
        n = vend - value < size - 1 ? (int)(vend - value) : size - 1;
        memcpy(buf, value, n);
        buf[n] = 0;
    }
    free(text);
    return n;
}

int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file)
{
    char fallback[16], number[64];
    snprintf(fallback, sizeof fallback, "%d", def);
    GetPrivateProfileString(app, key, fallback, number, sizeof number, file);
    return (int)strtol(number, NULL, 10);
}

int WritePrivateProfileString(const char *app, const char *key, const char *value,
                              const char *file)
{
    char path[4096], *line, *lend;
    const char *v, *ve;
    char *text = load(file, path);
    if (!text)
        text = calloc(1, 1);
    size_t len = strlen(text);
    FILE *f = fopen(path, "wb");
    if (!f) {
        free(text);
        return 0;
    }
    if (find(text, app, key, &line, &lend, &v, &ve)) {
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\r\n", key, value);
        fwrite(lend, 1, text + len - lend, f);
    } else if (line) {
        fwrite(text, 1, line - text, f);
        if (line > text && line[-1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fwrite(line, 1, text + len - line, f);
    } else {
        fwrite(text, 1, len, f);
        if (len && text[len - 1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, value);
    }
    fclose(f);
    free(text);
    return 1;
}

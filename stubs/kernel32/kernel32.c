/* Stand-in for the two KERNEL32.DLL profile-string functions that AppSettings declares, which
 * Mono cannot find on this machine: they read and write INI files as the Windows functions do.
 * Section and key names match without regard to case, blanks around names and values are
 * dropped, and a backslash in the file name is a folder separator.
 * Visual Basic hands every ByVal String of a Declare over as a buffer that Mono reads back after
 * the call, byte for byte, as many bytes as the string has characters; a non-ASCII string would
 * then end in a broken sequence, so each argument is overwritten with zeros once it was read. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef struct { char *text; char **lines; int count; } IniFile;

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static void load(IniFile *ini, const char *path)
{
    char *local = unix_path(path), *c;
    FILE *f = fopen(local, "rb");
    long size = 0;
    free(local);
    if (f) { fseek(f, 0, SEEK_END); size = ftell(f); fseek(f, 0, SEEK_SET); }
    ini->text = calloc(size + 1, 1);
    if (f) { size = (long)fread(ini->text, 1, size, f); fclose(f); }
    ini->lines = calloc(size + 2, sizeof(char *));
    ini->count = 0;
    if (size == 0) return;
    ini->lines[ini->count++] = ini->text;
    for (c = ini->text; *c; c++)
        if (*c == '\n') { *c = 0; if (c[1]) ini->lines[ini->count++] = c + 1; }
    for (int i = 0; i < ini->count; i++) {
        size_t n = strlen(ini->lines[i]);
        if (n && ini->lines[i][n - 1] == '\r') ini->lines[i][n - 1] = 0;
    }
}

/* Copies s without the blanks around it. */
static char *trimmed(const char *s, size_t n)
{
    while (n && isspace((unsigned char)*s)) { s++; n--; }
    while (n && isspace((unsigned char)s[n - 1])) n--;
    char *t = malloc(n + 1);
    memcpy(t, s, n);
    t[n] = 0;
    return t;
}

static int is_section(const char *line, const char *name)
{
    char *t = trimmed(line, strlen(line));
    size_t n = strlen(t);
    int match = 0;
    if (n >= 2 && t[0] == '[' && t[n - 1] == ']') {
        char *inner = trimmed(t + 1, n - 2);
        match = name == NULL || strcasecmp(inner, name) == 0;
        free(inner);
    }
    free(t);
    return match;
}

/* The value when the line is name=value, else NULL. */
static char *value_of(const char *line, const char *name)
{
    const char *eq = strchr(line, '=');
    if (eq == NULL) return NULL;
    char *key = trimmed(line, (size_t)(eq - line));
    int match = strcasecmp(key, name) == 0;
    free(key);
    return match ? trimmed(eq + 1, strlen(eq + 1)) : NULL;
}

/* Finds the section's header line (-1 when missing), the line after its last line, and the
 * key's line (-1 when missing). */
static void find(const IniFile *ini, const char *section, const char *key, int *head, int *end, int *line)
{
    *head = -1; *end = ini->count; *line = -1;
    for (int i = 0; i < ini->count; i++) {
        if (*head < 0) {
            if (is_section(ini->lines[i], section)) *head = i;
        } else if (is_section(ini->lines[i], NULL)) {
            *end = i;
            return;
        } else if (*line < 0) {
            char *v = value_of(ini->lines[i], key);
            if (v) { *line = i; free(v); }
        }
    }
}

static void free_ini(IniFile *ini)
{
    free(ini->text);
    free(ini->lines);
}

static void zero(char *s)
{
    if (s) memset(s, 0, strlen(s));
}

int GetPrivateProfileStringA(char *section, char *key, char *deflt, char *buffer, int size, char *path)
{
    IniFile ini;
    int head, end, line;
    char *value = NULL;
    if (size <= 0) return 0;
    if (section && key && path) {
        load(&ini, path);
        find(&ini, section, key, &head, &end, &line);
        if (line >= 0) value = value_of(ini.lines[line], key);
        free_ini(&ini);
    }
    if (value == NULL) value = trimmed(deflt ? deflt : "", deflt ? strlen(deflt) : 0);
    size_t n = strlen(value);
    if (n > (size_t)size - 1) n = (size_t)size - 1;
    memcpy(buffer, value, n);
    buffer[n] = 0;
    free(value);
    zero(section); zero(key); zero(deflt); zero(path);
    return (int)n;
}

int WritePrivateProfileStringA(char *section, char *key, char *value, char *path)
{
    IniFile ini;
    int head, end, line;
    if (!section || !key || !value || !path) return 0;
    load(&ini, path);
    find(&ini, section, key, &head, &end, &line);
    char *local = unix_path(path);
    FILE *f = fopen(local, "wb");
    free(local);
    if (f == NULL) { free_ini(&ini); return 0; }
    /* The new line goes in place of the key's line, or after the section's last line that is
     * not blank, or into a new section at the end. */
    int at = line;
    if (at < 0 && head >= 0) {
        at = end;
        while (at - 1 > head && ini.lines[at - 1][strspn(ini.lines[at - 1], " \t")] == 0) at--;
    }
    for (int i = 0; i < ini.count; i++) {
        if (i == at) fprintf(f, "%s=%s\r\n", key, value);
        if (i != line) fprintf(f, "%s\r\n", ini.lines[i]);
    }
    if (at == ini.count) fprintf(f, "%s=%s\r\n", key, value);
    if (head < 0) fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    fclose(f);
    free_ini(&ini);
    zero(section); zero(key); zero(value); zero(path);
    return 1;
}

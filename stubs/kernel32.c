/*
 * Stand-in for the KERNEL32 profile (INI file) functions that IniProfile declares, for running
 * off Windows under Mono. Not part of the program: on Windows the real KERNEL32.DLL serves and
 * this file is neither built nor used. The build compiles it to libkernel32.so in the output
 * folder, and CreateInitialData.exe.config maps kernel32 to it.
 *
 * Strings arrive as UTF-8 (Mono's marshalling); buffer sizes count characters. Paths may use
 * backslashes. Sections and keys are matched without regard to case; lines are written with CRLF.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct {
    char **line;
    int count;
} Ini;

static char *path_of(const char *file)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

static void add_line(Ini *ini, int at, const char *text)
{
    ini->line = realloc(ini->line, sizeof(char *) * (ini->count + 1));
    memmove(ini->line + at + 1, ini->line + at, sizeof(char *) * (ini->count - at));
    ini->line[at] = strdup(text);
    ini->count++;
}

static void remove_lines(Ini *ini, int from, int to)
{
    int i;
    for (i = from; i < to; i++)
        free(ini->line[i]);
    memmove(ini->line + from, ini->line + to, sizeof(char *) * (ini->count - to));
    ini->count -= to - from;
}

static void ini_load(Ini *ini, const char *file)
{
    char *path = path_of(file), buf[8192];
    FILE *f = fopen(path, "r");
    ini->line = NULL;
    ini->count = 0;
    free(path);
    if (!f)
        return;
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = '\0';
        add_line(ini, ini->count, buf);
    }
    fclose(f);
}

static int ini_save(Ini *ini, const char *file)
{
    char *path = path_of(file);
    FILE *f = fopen(path, "w");
    int i;
    free(path);
    if (!f)
        return 0;
    for (i = 0; i < ini->count; i++)
        fprintf(f, "%s\r\n", ini->line[i]);
    return fclose(f) == 0;
}

static void ini_free(Ini *ini)
{
    remove_lines(ini, 0, ini->count);
    free(ini->line);
}

/* Index of the line "[section]", or -1; *end gets the index after the section's last line. */
static int find_section(Ini *ini, const char *section, int *end)
{
    int i, start = -1;
    for (i = 0; i < ini->count; i++) {
        char *copy = strdup(ini->line[i]), *t = trim(copy);
        int header = t[0] == '[' && strchr(t, ']');
        if (header && start >= 0) {
            free(copy);
            break;
        }
        if (header) {
            *strchr(t, ']') = '\0';
            if (strcasecmp(trim(t + 1), section) == 0)
                start = i;
        }
        free(copy);
    }
    *end = i;
    return start;
}

/* Index of the line "key=value" within the section's lines, or -1; *value gets the trimmed value. */
static int find_key(Ini *ini, int start, int end, const char *key, char **value)
{
    int i;
    for (i = start + 1; i < end; i++) {
        char *copy = strdup(ini->line[i]), *eq = strchr(copy, '=');
        if (eq) {
            *eq = '\0';
            if (strcasecmp(trim(copy), key) == 0) {
                if (value)
                    *value = strdup(trim(eq + 1));
                free(copy);
                return i;
            }
        }
        free(copy);
    }
    return -1;
}

/* Copies at most size - 1 UTF-8 characters and a terminating null; returns the characters copied. */
static int copy_out(char *dest, const char *src, int size)
{
    int chars = 0;
    const char *s = src;
    if (size <= 0)
        return 0;
    while (*s && chars < size - 1) {
        s++;
        while ((*s & 0xC0) == 0x80)
            s++;
        chars++;
    }
    memcpy(dest, src, s - src);
    dest[s - src] = '\0';
    return chars;
}

static char *lookup(const char *section, const char *key, const char *file)
{
    Ini ini;
    int end, start;
    char *value = NULL;
    ini_load(&ini, file);
    start = find_section(&ini, section, &end);
    if (start >= 0)
        find_key(&ini, start, end, key, &value);
    ini_free(&ini);
    return value;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buffer, int size, const char *file)
{
    char *value = lookup(section, key, file);
    int copied = copy_out(buffer, value ? value : (def ? def : ""), size);
    free(value);
    return copied;
}

int GetPrivateProfileInt(const char *section, const char *key, int def, const char *file)
{
    char *value = lookup(section, key, file);
    int result;
    if (!value)
        return def;
    result = (int)strtol(value, NULL, 10);
    free(value);
    return result;
}

int WritePrivateProfileString(const char *section, const char *key, const char *text,
                              const char *file)
{
    Ini ini;
    int end, start, at, ok;
    ini_load(&ini, file);
    start = find_section(&ini, section, &end);
    if (!key) {
        if (start >= 0)
            remove_lines(&ini, start, end);
    } else {
        at = start >= 0 ? find_key(&ini, start, end, key, NULL) : -1;
        if (at >= 0)
            remove_lines(&ini, at, at + 1);
        if (text) {
            char *entry = malloc(strlen(key) + strlen(text) + 2);
            sprintf(entry, "%s=%s", key, text);
            if (start < 0) {
                char *header = malloc(strlen(section) + 3);
                sprintf(header, "[%s]", section);
                add_line(&ini, ini.count, header);
                free(header);
                start = ini.count - 1;
                at = ini.count;
            } else if (at < 0) {
                /* after the section's last key, before its trailing blank lines */
                for (at = end; at > start + 1 && ini.line[at - 1][strspn(ini.line[at - 1], " \t")] == '\0'; at--)
                    ;
            }
            add_line(&ini, at, entry);
            free(entry);
        }
    }
    ok = ini_save(&ini, file);
    ini_free(&ini);
    return ok;
}

int GetPrivateProfileSectionA(const char *section, char *buffer, int size, const char *file)
{
    Ini ini;
    int end, start, i, used = 0;
    ini_load(&ini, file);
    start = find_section(&ini, section, &end);
    if (size > 1 && start >= 0) {
        for (i = start + 1; i < end; i++) {
            const char *t = trim(ini.line[i]);
            int len = (int)strlen(t);
            if (*t == '\0' || *t == ';')
                continue;
            if (used + len + 1 > size - 1)
                len = size - 2 - used;
            if (len <= 0)
                break;
            memcpy(buffer + used, t, len);
            used += len;
            buffer[used++] = '\0';
        }
    }
    if (size > 0)
        buffer[used < size ? used : size - 1] = '\0';
    if (size > 1 && used == 0)
        buffer[1] = '\0';
    ini_free(&ini);
    return used;
}

int WritePrivateProfileSectionA(const char *section, const char *entries, const char *file)
{
    Ini ini;
    int end, start, ok;
    ini_load(&ini, file);
    start = find_section(&ini, section, &end);
    if (start >= 0) {
        remove_lines(&ini, start + 1, end);
    } else {
        char *header = malloc(strlen(section) + 3);
        sprintf(header, "[%s]", section);
        add_line(&ini, ini.count, header);
        free(header);
        start = ini.count - 1;
    }
    /* Mono's marshalling ends the string at its first NUL, so only the first entry arrives and
       the bytes after its NUL are not the caller's. */
    if (entries && *entries)
        add_line(&ini, ++start, entries);
    ok = ini_save(&ini, file);
    ini_free(&ini);
    return ok;
}

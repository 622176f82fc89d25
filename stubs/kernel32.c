/*
 * Stand-in for the two profile functions of Windows' kernel32 that IniFile (C# and VB) calls.
 * Mono loads it as libkernel32.so. Names are matched without regard to case, blanks around
 * names and values are ignored, and backslashes in a path are folder separators.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* The path with backslashes turned into slashes; the caller frees it. */
static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* The whole file, or an empty text where there is none; the caller frees it. */
static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    long size = 0;
    char *text;
    if (f) {
        fseek(f, 0, SEEK_END);
        size = ftell(f);
        fseek(f, 0, SEEK_SET);
    }
    text = calloc(size + 1, 1);
    if (f) {
        size = (long)fread(text, 1, size, f);
        text[size] = '\0';
        fclose(f);
    }
    return text;
}

/* Points start and end at the text between [from, to) less the blanks around it. */
static void trim(const char *from, const char *to, const char **start, const char **end)
{
    while (from < to && isspace((unsigned char)*from))
        from++;
    while (to > from && isspace((unsigned char)to[-1]))
        to--;
    *start = from;
    *end = to;
}

static int same_name(const char *from, const char *to, const char *name)
{
    size_t n = strlen(name);
    const char *s, *e;
    trim(name, name + n, &s, &e);
    return (size_t)(to - from) == (size_t)(e - s) && strncasecmp(from, s, e - s) == 0;
}

/*
 * Finds the section and the key in text. *section_end is where a new key of the section goes
 * (NULL where the section is absent); the result is the key's line, or NULL.
 */
static const char *find_key(const char *text, const char *section, const char *key,
                            const char **section_end, const char **value, const char **value_end)
{
    const char *line = text, *next, *eol, *s, *e, *eq;
    int inside = 0;
    *section_end = NULL;
    for (; *line; line = next) {
        eol = strchr(line, '\n');
        next = eol ? eol + 1 : line + strlen(line);
        eol = eol ? eol : next;
        trim(line, eol, &s, &e);
        if (s < e && *s == '[') {
            const char *close = memchr(s, ']', e - s);
            if (close) {
                trim(s + 1, close, &s, &e);
                inside = same_name(s, e, section);
                if (inside)
                    *section_end = next;
                continue;
            }
        }
        if (!inside)
            continue;
        if (s < e)
            *section_end = next;
        eq = memchr(s, '=', e - s);
        if (eq) {
            const char *ks, *ke;
            trim(s, eq, &ks, &ke);
            if (same_name(ks, ke, key)) {
                trim(eq + 1, e, value, value_end);
                return line;
            }
        }
    }
    return NULL;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buffer, int size, const char *file)
{
    char *path = unix_path(file), *text = read_file(path);
    const char *section_end, *value, *value_end;
    size_t n;
    if (!find_key(text, section, key, &section_end, &value, &value_end)) {
        def = def ? def : "";
        trim(def, def + strlen(def), &value, &value_end);
    }
    n = value_end - value;
    if (size > 0) {
        if (n > (size_t)size - 1)
            n = size - 1;
        memcpy(buffer, value, n);
        buffer[n] = '\0';
    } else {
        n = 0;
    }
    free(text);
    free(path);
    return (int)n;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file)
{
    char *path = unix_path(file), *text = read_file(path);
    const char *section_end, *v, *ve, *line, *rest;
    FILE *f;
    line = find_key(text, section, key, &section_end, &v, &ve);
    value = value ? value : "";
    if (line) {
        rest = strchr(line, '\n');
        rest = rest ? rest + 1 : line + strlen(line);
    } else {
        line = rest = section_end ? section_end : text + strlen(text);
    }
    f = fopen(path, "wb");
    if (f) {
        fwrite(text, 1, line - text, f);
        if (!section_end)
            fprintf(f, "%s[%s]\r\n", (line > text && line[-1] != '\n') ? "\r\n" : "", section);
        else if (line > text && line[-1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(rest, f);
        fclose(f);
    }
    free(text);
    free(path);
    return f != NULL;
}

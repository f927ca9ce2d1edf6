/* Stand-in for kernel32's INI calls on Linux, built as libkernel32.so (the name Mono
   loads for "kernel32"). Only the entry points that the forms and clsINI declare. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* A Windows path: a backslash separates folders. */
static char *unix_path(const char *file)
{
    char *path = strdup(file), *c;
    for (c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    return path;
}

static char *read_file(const char *file)
{
    char *path = unix_path(file), *text = NULL;
    FILE *f = fopen(path, "rb");
    long n;
    free(path);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    text = malloc(n + 1);
    text[fread(text, 1, n, f)] = 0;
    fclose(f);
    return text;
}

/* The name [start, end) with blanks around it dropped equals name, without regard to case. */
static int same_name(const char *start, const char *end, const char *name)
{
    while (start < end && isspace((unsigned char)*start))
        start++;
    while (end > start && isspace((unsigned char)end[-1]))
        end--;
    return (size_t)(end - start) == strlen(name) && strncasecmp(start, name, end - start) == 0;
}

/* Finds key in [section]: *line is where its line starts (NULL if none), *value its value.
   Returns where a new key of the section goes, or NULL when the section is missing. */
static char *find_key(char *text, const char *section, const char *key, char **line, char **value)
{
    char *p = text, *end, *eq, *insert = NULL;
    int inside = 0;
    *line = NULL;
    for (; *p; p = *end ? end + 1 : end) {
        char *s = p;
        end = strchr(p, '\n');
        if (!end)
            end = p + strlen(p);
        while (s < end && isspace((unsigned char)*s))
            s++;
        if (*s == '[') {
            char *close = memchr(s, ']', end - s);
            if (inside)
                return insert;
            inside = close && same_name(s + 1, close, section);
            if (inside)
                insert = *end ? end + 1 : end;
            continue;
        }
        if (!inside)
            continue;
        if (s < end)
            insert = *end ? end + 1 : end;
        eq = memchr(s, '=', end - s);
        if (eq && same_name(s, eq, key)) {
            *line = p;
            *value = eq + 1;
            return insert;
        }
    }
    return insert;
}

static int get_string(const char *section, const char *key, const char *def,
                      char *buffer, int size, const char *file, int count_chars)
{
    char *text = file ? read_file(file) : NULL, *line = NULL, *value, *end;
    const char *from = def ? def : "";
    int n, copied = 0, i;
    if (text && section && key)
        find_key(text, section, key, &line, &value);
    if (line) {
        from = value;
        end = strchr(value, '\n');
        n = end ? end - value : (int)strlen(value);
    } else {
        n = strlen(from);
    }
    while (n > 0 && isspace((unsigned char)*from))
        from++, n--;
    while (n > 0 && isspace((unsigned char)from[n - 1]))
        n--;
    if (size <= 0) {
        free(text);
        return 0;
    }
    if (n > size - 1)
        for (n = size - 1; n > 0 && (from[n] & 0xC0) == 0x80; n--)
            ;
    memcpy(buffer, from, n);
    buffer[n] = 0;
    free(text);
    if (!count_chars)
        return n;
    for (i = 0; i < n; i++)
        copied += (buffer[i] & 0xC0) != 0x80;
    return copied;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    return get_string(section, key, def, buffer, size, file, 0);
}

/* Mono passes the W call's strings as UTF-8 too; the count is of characters. */
int GetPrivateProfileStringW(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    return get_string(section, key, def, buffer, size, file, 1);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char *text, *line, *old, *insert, *rest, *path;
    FILE *f;
    if (!section || !key || !value || !file)
        return 0;
    text = read_file(file);
    if (!text)
        text = strdup("");
    insert = find_key(text, section, key, &line, &old);
    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) {
        free(text);
        return 0;
    }
    if (line) {
        rest = strchr(line, '\n');
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\n%s", key, value, rest ? rest + 1 : "");
    } else if (insert) {
        fwrite(text, 1, insert - text, f);
        fprintf(f, "%s%s=%s\n%s", insert > text && insert[-1] != '\n' ? "\n" : "", key, value, insert);
    } else {
        size_t n = strlen(text);
        fprintf(f, "%s%s[%s]\n%s=%s\n", text, n && text[n - 1] != '\n' ? "\n" : "", section, key, value);
    }
    free(text);
    return fclose(f) == 0;
}

/*
 * Stand-in for kernel32's INI calls (GetPrivateProfileStringW, WritePrivateProfileStringW) on
 * Linux, where kernel32 does not exist. The build compiles it into libkernel32.so beside
 * ServiceCheck.exe. Mono passes the strings of modINI's VB Declares as UTF-8 char* and copies the
 * buffer back, so the calls take char*.
 *
 * Windows' INI rules: [Section] and key=value lines, names compared without case, blanks around
 * names and values dropped. A missing file, section or key gives the default. A write replaces the
 * key's value where it stands, or adds the key at the end of its section, or adds the section at
 * the end of the file. "\" in the file path is a folder separator.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* Reads the whole file; NULL when it cannot be read. */
static char *read_file(const char *path)
{
    char *name = unix_path(path), *text = NULL;
    FILE *f = fopen(name, "rb");
    free(name);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    long size = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(size + 1);
    size = (long)fread(text, 1, size, f);
    text[size] = '\0';
    fclose(f);
    return text;
}

/* The line from start to its end (\n or \r\n excluded), trimmed, into [*from, *to). */
static void trim(const char *start, const char *end, const char **from, const char **to)
{
    while (start < end && isspace((unsigned char)*start))
        start++;
    while (end > start && isspace((unsigned char)end[-1]))
        end--;
    *from = start;
    *to = end;
}

static int same(const char *from, const char *to, const char *name)
{
    size_t n = strlen(name);
    return (size_t)(to - from) == n && strncasecmp(from, name, n) == 0;
}

/*
 * Walks the lines of text. Sets *section_end to the end of the last line of the section (NULL
 * when there is no such section) and returns the start of the key's line (NULL when missing).
 */
static const char *find_key(const char *text, const char *section, const char *key,
                            const char **section_end)
{
    const char *line = text, *found = NULL;
    int in_section = 0;
    *section_end = NULL;
    while (*line) {
        const char *end = strchr(line, '\n'), *from, *to;
        if (!end)
            end = line + strlen(line);
        trim(line, end, &from, &to);
        if (from < to && *from == '[') {
            const char *close = memchr(from, ']', to - from);
            if (close) {
                trim(from + 1, close, &from, &to);
                in_section = same(from, to, section);
                if (in_section)
                    *section_end = *end ? end + 1 : end;
            }
        } else if (in_section) {
            if (from < to)
                *section_end = *end ? end + 1 : end;
            const char *eq = memchr(from, '=', to - from);
            if (eq && !found) {
                const char *kfrom, *kto;
                trim(from, eq, &kfrom, &kto);
                if (same(kfrom, kto, key))
                    found = line;
            }
        }
        line = *end ? end + 1 : end;
    }
    return found;
}

/* Copies at most size - 1 characters (UTF-8 sequences are kept whole); returns how many. */
static int copy_out(const char *from, const char *to, char *buffer, int size)
{
    int count = 0;
    const char *p = from;
    if (size <= 0)
        return 0;
    while (p < to && count < size - 1) {
        const char *next = p + 1;
        while (next < to && ((unsigned char)*next & 0xC0) == 0x80)
            next++;
        p = next;
        count++;
    }
    memcpy(buffer, from, p - from);
    buffer[p - from] = '\0';
    return count;
}

int GetPrivateProfileStringW(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    const char *from, *to, *section_end;
    char *text = read_file(file);
    const char *line = text ? find_key(text, section, key, &section_end) : NULL;
    int count;
    if (line) {
        const char *end = strchr(line, '\n');
        if (!end)
            end = line + strlen(line);
        trim(strchr(line, '=') + 1, end, &from, &to);
        /* A value wrapped in matching quotes comes back without them. */
        if (to - from >= 2 && (*from == '"' || *from == '\'') && to[-1] == *from) {
            from++;
            to--;
        }
    } else {
        def = def ? def : "";
        trim(def, def + strlen(def), &from, &to);
    }
    count = copy_out(from, to, buffer, size);
    free(text);
    return count;
}

int WritePrivateProfileStringW(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *text = read_file(file), *name;
    const char *section_end, *line, *tail;
    FILE *f;
    if (!text)
        text = strdup("");
    line = find_key(text, section, key, &section_end);
    name = unix_path(file);
    f = fopen(name, "wb");
    free(name);
    if (!f) {
        free(text);
        return 0;
    }
    if (line) {
        /* Replace the key's line where it stands. */
        const char *end = strchr(line, '\n');
        tail = end ? end + 1 : line + strlen(line);
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(tail, f);
    } else if (section_end) {
        /* Add the key after the last line of its section. */
        fwrite(text, 1, section_end - text, f);
        if (section_end > text && section_end[-1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(section_end, f);
    } else {
        /* Add the section at the end of the file. */
        size_t n = strlen(text);
        fputs(text, f);
        if (n > 0 && text[n - 1] != '\n')
            fputs("\r\n", f);
        fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    }
    fclose(f);
    free(text);
    return 1;
}

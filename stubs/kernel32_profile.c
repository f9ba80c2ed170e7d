/* Stand-in for the profile functions of Windows' KERNEL32.DLL, GetPrivateProfileStringA and
 * WritePrivateProfileStringA, which Form2 declares and which Mono can't reach. Built as a shared
 * library where the OS is not Windows; the program's .exe.config maps KERNEL32.DLL to it.
 * Section and key names match without regard to case, and backslashes in the path are taken as /. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *unix_path(const char *path)
{
    char *copy = strdup(path), *c;
    for (c = copy; *c; c++)
        if (*c == '\\')
            *c = '/';
    return copy;
}

/* Splits the file into lines without their line ends; an absent file has none. */
static char **read_lines(const char *path, int *count)
{
    char *file_path = unix_path(path), *text = NULL, *line, **lines;
    FILE *f = fopen(file_path, "rb");
    long len = 0;
    free(file_path);
    if (f) {
        fseek(f, 0, SEEK_END);
        len = ftell(f);
        rewind(f);
        text = malloc(len + 1);
        len = (long)fread(text, 1, len, f);
        fclose(f);
    }
    lines = malloc(sizeof(char *) * (len + 2));
    *count = 0;
    for (line = text; line && line < text + len;) {
        char *end = memchr(line, '\n', text + len - line);
        size_t n = end ? (size_t)(end - line) : (size_t)(text + len - line);
        if (n > 0 && line[n - 1] == '\r')
            n--;
        lines[*count] = strndup(line, n);
        (*count)++;
        line = end ? end + 1 : text + len;
    }
    free(text);
    return lines;
}

static void free_lines(char **lines, int count)
{
    while (count > 0)
        free(lines[--count]);
    free(lines);
}

/* Gives the text between first and last (both trimmed of white space) as a new string. */
static char *trimmed(const char *first, const char *last)
{
    while (first < last && isspace((unsigned char)*first))
        first++;
    while (last > first && isspace((unsigned char)last[-1]))
        last--;
    return strndup(first, last - first);
}

static int is_section(const char *line, const char *name)
{
    char *close, *found;
    int same;
    while (isspace((unsigned char)*line))
        line++;
    if (*line != '[' || !(close = strchr(line, ']')))
        return 0;
    found = trimmed(line + 1, close);
    same = !name || strcasecmp(found, name) == 0;
    free(found);
    return same;
}

/* Gives the value when the line sets the key, else NULL. */
static char *key_value(const char *line, const char *key)
{
    const char *equals = strchr(line, '=');
    char *found;
    int same;
    if (!equals)
        return NULL;
    found = trimmed(line, equals);
    same = strcasecmp(found, key) == 0;
    free(found);
    return same ? trimmed(equals + 1, equals + strlen(equals)) : NULL;
}

/* Finds the section's header line, or -1, and the line after the section's last line. */
static int find_section(char **lines, int count, const char *section, int *end)
{
    int start, i;
    for (start = 0; start < count && !is_section(lines[start], section); start++)
        ;
    if (start == count)
        return -1;
    for (i = start + 1; i < count && !is_section(lines[i], NULL); i++)
        ;
    *end = i;
    return start;
}

/* Finds the line of the section (from its header line start, -1 for none, to end) that sets the
 * key, or -1; gives that key's value as a new string when value is not NULL. */
static int find_key(char **lines, int start, int end, const char *key, char **value)
{
    int i;
    char *found;
    for (i = start + 1; start >= 0 && i < end; i++)
        if ((found = key_value(lines[i], key))) {
            if (value)
                *value = found;
            else
                free(found);
            return i;
        }
    return -1;
}

int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                             char *lpReturnedString, int nSize, const char *lpFileName)
{
    int count, end = 0, n;
    char **lines = read_lines(lpFileName, &count), *value = NULL;
    int start = find_section(lines, count, lpAppName, &end);
    find_key(lines, start, end, lpKeyName, &value);
    if (!value)
        value = strdup(lpDefault ? lpDefault : "");
    free_lines(lines, count);
    if (nSize <= 0) {
        free(value);
        return 0;
    }
    n = (int)strlen(value);
    if (n > nSize - 1)
        n = nSize - 1;
    memcpy(lpReturnedString, value, n);
    lpReturnedString[n] = '\0';
    free(value);
    return n;
}

int WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpString,
                               const char *lpFileName)
{
    int count, end = 0, i, last;
    char **lines = read_lines(lpFileName, &count), *file_path;
    int start = find_section(lines, count, lpAppName, &end);
    int at = find_key(lines, start, end, lpKeyName, NULL);
    FILE *f;
    file_path = unix_path(lpFileName);
    f = fopen(file_path, "wb");
    free(file_path);
    if (!f) {
        free_lines(lines, count);
        return 0;
    }
    /* A new key goes after the last line of its section that is not blank. */
    for (last = end - 1; start >= 0 && last > start && !lines[last][strspn(lines[last], " \t")]; last--)
        ;
    for (i = 0; i < count; i++) {
        if (i == at)
            fprintf(f, "%s=%s\r\n", lpKeyName, lpString);
        else
            fprintf(f, "%s\r\n", lines[i]);
        if (at < 0 && start >= 0 && i == last)
            fprintf(f, "%s=%s\r\n", lpKeyName, lpString);
    }
    if (start < 0)
        fprintf(f, "[%s]\r\n%s=%s\r\n", lpAppName, lpKeyName, lpString);
    free_lines(lines, count);
    return fclose(f) == 0;
}

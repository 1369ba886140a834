/* Stand-in for the two INI functions of Windows' kernel32 that the Updater
   calls through Declare: GetPrivateProfileStringA and WritePrivateProfileStringA.
   Built into libkernel32.so; a backslash in a file name stands for a slash. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *unix_path(const char *name)
{
    char *path = strdup(name), *p;
    for (p = path; *p; p++)
        if (*p == '\\') *p = '/';
    return path;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* The section a "[name]" line opens, or NULL for any other line. */
static char *section_of(char *line)
{
    char *s = trim(line), *close;
    if (*s != '[' || !(close = strchr(s, ']'))) return NULL;
    *close = '\0';
    return trim(s + 1);
}

/* The key of a "key=value" line, with *value set; NULL for any other line. */
static char *key_of(char *line, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq) return NULL;
    *eq = '\0';
    *value = trim(eq + 1);
    return trim(line);
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *file)
{
    char line[4096], *path = unix_path(file), *name, *value;
    const char *found = def ? def : "";
    int in_section = 0, length;
    FILE *f = fopen(path, "r");
    free(path);
    while (f && fgets(line, sizeof line, f)) {
        if ((name = section_of(line))) in_section = !strcasecmp(name, section);
        else if (in_section && (name = key_of(line, &value)) && !strcasecmp(name, key)) {
            found = value;
            break;
        }
    }
    length = (int)strlen(found);
    if (length > size - 1) length = size - 1;
    memcpy(buffer, found, length);
    buffer[length] = '\0';
    if (f) fclose(f);
    return length;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char line[4096], copy[4096], *path = unix_path(file), *name, *old, *text = NULL;
    size_t used = 0;
    int in_section = 0, done = 0;
    FILE *in = fopen(path, "r"), *out;
    FILE *mem = open_memstream(&text, &used);
    while (in && fgets(line, sizeof line, in)) {
        strcpy(copy, line);
        if ((name = section_of(copy))) {
            if (in_section && !done) { fprintf(mem, "%s=%s\n", key, value); done = 1; }
            in_section = !strcasecmp(name, section);
        } else if (in_section && !done && (name = key_of(copy, &old)) && !strcasecmp(name, key)) {
            fprintf(mem, "%s=%s\n", key, value);
            done = 1;
            continue;
        }
        fputs(line, mem);
        if (line[strlen(line) - 1] != '\n') fputc('\n', mem);
    }
    if (in) fclose(in);
    if (!done && !in_section) fprintf(mem, "[%s]\n", section);
    if (!done) fprintf(mem, "%s=%s\n", key, value);
    fclose(mem);
    out = fopen(path, "w");
    free(path);
    if (out) { fputs(text, out); fclose(out); }
    free(text);
    return out != NULL;
}

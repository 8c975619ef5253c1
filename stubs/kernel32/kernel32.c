/*
 * Stand-in for Windows' kernel32 INI functions, built into libkernel32.so beside the exe
 * so that the program's `Declare ... Lib "kernel32"` finds them under Mono.
 * Only GetPrivateProfileString and WritePrivateProfileString, as the program calls them:
 * one key of one section read, or written (the file, section or key created when missing).
 * Strings arrive in UTF-8; a '\' in the path is taken as '/'.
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
        if (*c == '\\') *c = '/';
    return p;
}

static char *read_all(const char *path)
{
    char *file = unix_path(path), *buf = NULL;
    FILE *fp = fopen(file, "rb");
    long len;
    free(file);
    if (!fp) return NULL;
    fseek(fp, 0, SEEK_END);
    len = ftell(fp);
    fseek(fp, 0, SEEK_SET);
    buf = malloc(len + 1);
    len = (long)fread(buf, 1, len, fp);
    buf[len] = '\0';
    fclose(fp);
    return buf;
}

/* the line's text without surrounding blanks, into out */
static void trim_copy(const char *start, const char *end, char *out, size_t size)
{
    size_t n;
    while (start < end && isspace((unsigned char)*start)) start++;
    while (end > start && isspace((unsigned char)end[-1])) end--;
    n = (size_t)(end - start);
    if (n >= size) n = size - 1;
    memcpy(out, start, n);
    out[n] = '\0';
}

/* Finds the section and the key in text. Sets where the section's lines end, and where
 * the key's line starts and ends (NULL when missing). Returns 1 when the section exists. */
static int find_key(const char *text, const char *section, const char *key,
                    const char **sec_end, const char **key_start, const char **key_end)
{
    const char *line = text, *eol;
    char name[1024];
    int in_sec = 0, found = 0;
    *sec_end = *key_start = *key_end = NULL;
    while (*line) {
        eol = strchr(line, '\n');
        if (!eol) eol = line + strlen(line);
        trim_copy(line, eol, name, sizeof name);
        if (name[0] == '[') {
            if (in_sec) { *sec_end = line; return 1; }
            name[strcspn(name, "]")] = '\0';
            in_sec = strcasecmp(name + 1, section) == 0;
            found |= in_sec;
        } else if (in_sec && !*key_start && strchr(line, '=') && strchr(line, '=') < eol) {
            trim_copy(line, strchr(line, '='), name, sizeof name);
            if (strcasecmp(name, key) == 0) { *key_start = line; *key_end = *eol ? eol + 1 : eol; }
        }
        line = *eol ? eol + 1 : eol;
    }
    if (in_sec) *sec_end = line;
    return found;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *ret, int size, const char *path)
{
    char *text = read_all(path);
    const char *sec_end, *ks, *ke;
    char value[4096];
    snprintf(value, sizeof value, "%s", def ? def : "");
    if (text && find_key(text, section, key, &sec_end, &ks, &ke) && ks) {
        const char *eq = strchr(ks, '=') + 1, *eol = ke;
        if (eol > eq && eol[-1] == '\n') eol--;
        trim_copy(eq, eol, value, sizeof value);
    }
    free(text);
    if (size <= 0) return 0;
    snprintf(ret, (size_t)size, "%s", value);
    return (int)strlen(ret);
}

int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *path)
{
    char *text = read_all(path), *file = unix_path(path);
    const char *sec_end, *ks, *ke;
    FILE *fp;
    if (!text) text = strdup("");
    if (!find_key(text, section, key, &sec_end, &ks, &ke)) {
        ks = ke = text + strlen(text);            /* new section at the end */
    } else if (!ks) {
        ks = ke = sec_end;                        /* new key at the section's end */
        section = NULL;
    } else {
        section = NULL;                           /* replace the key's line */
    }
    fp = fopen(file, "wb");
    free(file);
    if (!fp) { free(text); return 0; }
    fwrite(text, 1, (size_t)(ks - text), fp);
    if (ks > text && ks[-1] != '\n') fputs("\n", fp);
    if (section) fprintf(fp, "[%s]\n", section);
    fprintf(fp, "%s=%s\n", key, value ? value : "");
    fputs(ke, fp);
    fclose(fp);
    free(text);
    return 1;
}

/*
 * Stand-in for the two Windows profile functions of kernel32 that clsCreateIniFile declares,
 * built as libkernel32.so beside RapFileLib.exe: reads and writes INI files ([section],
 * key=value, section and key names without case), with Windows (backslash) paths.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define LINE_MAX_LEN 4096

static char *unix_path(const char *path)
{
    char *p, *s = strdup(path ? path : "");
    for (p = s; *p; p++)
        if (*p == '\\') *p = '/';
    return s;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = '\0';
    return s;
}

/* The section named by a "[name]" line, or NULL for any other line (line is changed). */
static char *section_of(char *line)
{
    char *s = trim(line), *e;
    if (*s != '[' || !(e = strchr(s, ']'))) return NULL;
    *e = '\0';
    return trim(s + 1);
}

/* The value of a "key=value" line when its key is the one asked for (line is changed). */
static char *value_of(char *line, const char *key)
{
    char *eq = strchr(line, '=');
    if (!eq) return NULL;
    *eq = '\0';
    return strcasecmp(trim(line), key) == 0 ? trim(eq + 1) : NULL;
}

int GetPrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpDefault,
                             char *lpReturnedString, int nSize, const char *lpFileName)
{
    char line[LINE_MAX_LEN], *name, *found = NULL, *value;
    int in_section = 0, len;
    char *path = unix_path(lpFileName);
    FILE *f = fopen(path, "r");

    free(path);
    while (f && !found && fgets(line, sizeof line, f)) {
        if ((name = section_of(line)) != NULL)
            in_section = strcasecmp(name, lpAppName) == 0;
        else if (in_section && (value = value_of(line, lpKeyName)) != NULL)
            found = strdup(value);
    }
    if (f) fclose(f);
    value = found ? found : (char *)(lpDefault ? lpDefault : "");
    if (nSize <= 0) { free(found); return 0; }
    len = (int)strlen(value);
    if (len > nSize - 1) len = nSize - 1;
    memcpy(lpReturnedString, value, len);
    lpReturnedString[len] = '\0';
    free(found);
    return len;
}

int WritePrivateProfileStringA(const char *lpAppName, const char *lpKeyName, const char *lpString,
                               const char *lpFileName)
{
    char line[LINE_MAX_LEN], copy[LINE_MAX_LEN], *name, *text = NULL;
    size_t size = 0;
    int in_section = 0, section_seen = 0, written = 0;
    char *path = unix_path(lpFileName);
    FILE *f = fopen(path, "r"), *out = NULL;

    /* The new text is built in memory, then the file is written whole. */
    out = open_memstream(&text, &size);
    while (f && fgets(line, sizeof line, f)) {
        strcpy(copy, line);
        if ((name = section_of(copy)) != NULL) {
            if (in_section && !written) { fprintf(out, "%s=%s\r\n", lpKeyName, lpString); written = 1; }
            in_section = strcasecmp(name, lpAppName) == 0;
            section_seen |= in_section;
        } else if (in_section && !written && value_of(copy, lpKeyName) != NULL) {
            fprintf(out, "%s=%s\r\n", lpKeyName, lpString);
            written = 1;
            continue;
        }
        fputs(line, out);
    }
    if (f) fclose(f);
    if (!written) {
        if (!section_seen) fprintf(out, "[%s]\r\n", lpAppName);
        fprintf(out, "%s=%s\r\n", lpKeyName, lpString);
    }
    fclose(out);
    f = fopen(path, "w");
    free(path);
    if (f) { fwrite(text, 1, size, f); fclose(f); }
    free(text);
    return f != NULL;
}

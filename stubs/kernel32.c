/*
 * Stand-in for the two profile functions of Windows' kernel32.dll that modINI declares,
 * GetPrivateProfileStringW and WritePrivateProfileStringW, built as libkernel32.so for Mono.
 * Mono hands the strings over as UTF-8; the returned count is in characters, as Left() uses it.
 * The file holds [Section] lines and key=value lines; sections and keys match without regard
 * to case, and a backslash in the path is a path separator, as on Windows.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define MAX_LINES 4096
#define MAX_LINE 4096

static char *lines[MAX_LINES];
static int line_count;

static void unix_path(const char *path, char *out, size_t size)
{
    snprintf(out, size, "%s", path);
    for (char *p = out; *p; p++)
        if (*p == '\\') *p = '/';
}

/* Reads the file into lines[], without line ends; a missing file gives no lines. */
static void read_lines(const char *path)
{
    char name[MAX_LINE], buf[MAX_LINE];
    FILE *f;
    line_count = 0;
    unix_path(path, name, sizeof name);
    if (!(f = fopen(name, "r"))) return;
    while (line_count < MAX_LINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        lines[line_count++] = strdup(buf);
    }
    fclose(f);
}

static void free_lines(void)
{
    for (int i = 0; i < line_count; i++) free(lines[i]);
    line_count = 0;
}

/* Copies s without its leading and trailing blanks into out. */
static void trim(const char *s, size_t n, char *out)
{
    while (n && isspace((unsigned char)*s)) s++, n--;
    while (n && isspace((unsigned char)s[n - 1])) n--;
    memcpy(out, s, n);
    out[n] = 0;
}

/* The section name of a "[name]" line into out, or 0 when the line is no section header. */
static int section_of(const char *line, char *out)
{
    const char *end;
    while (isspace((unsigned char)*line)) line++;
    if (*line != '[' || !(end = strchr(line, ']'))) return 0;
    trim(line + 1, end - line - 1, out);
    return 1;
}

/* The index of the key's line within the section, or -1; *last gets the section's last line. */
static int find_key(const char *app, const char *key, int *last)
{
    char name[MAX_LINE];
    int in_section = 0;
    *last = -1;
    for (int i = 0; i < line_count; i++) {
        char *eq = strchr(lines[i], '=');
        if (section_of(lines[i], name)) {
            in_section = strcasecmp(name, app) == 0;
            if (in_section) *last = i;
        } else if (in_section && eq) {
            trim(lines[i], eq - lines[i], name);
            *last = i;
            if (strcasecmp(name, key) == 0) return i;
        }
    }
    return -1;
}

int GetPrivateProfileStringW(const char *app, const char *key, const char *def,
                             char *returned, int size, const char *path)
{
    char value[MAX_LINE];
    int last, i, count = 0;
    size_t n;
    read_lines(path);
    i = find_key(app, key, &last);
    if (i >= 0) {
        trim(strchr(lines[i], '=') + 1, strlen(strchr(lines[i], '=') + 1), value);
        n = strlen(value);
        if (n >= 2 && (value[0] == '"' || value[0] == '\'') && value[n - 1] == value[0]) {
            memmove(value, value + 1, n - 2);
            value[n - 2] = 0;
        }
    } else {
        trim(def ? def : "", strlen(def ? def : ""), value);
    }
    free_lines();
    if (size <= 0) return 0;
    n = strlen(value);
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n && (value[n] & 0xC0) == 0x80) n--;   /* no half characters */
    }
    memcpy(returned, value, n);
    returned[n] = 0;
    for (size_t b = 0; b < n; b++)
        if ((value[b] & 0xC0) != 0x80) count++;
    return count;
}

int WritePrivateProfileStringW(const char *app, const char *key, const char *string,
                               const char *path)
{
    char name[MAX_LINE], line[MAX_LINE];
    int last, i;
    FILE *f;
    read_lines(path);
    snprintf(line, sizeof line, "%s=%s", key, string);
    i = find_key(app, key, &last);
    if (i >= 0) {
        /* The key keeps the name it has in the file. */
        trim(lines[i], strchr(lines[i], '=') - lines[i], name);
        snprintf(line, sizeof line, "%s=%s", name, string);
        free(lines[i]);
        lines[i] = strdup(line);
    } else if (line_count + 2 <= MAX_LINES) {
        if (last < 0) {
            snprintf(name, sizeof name, "[%s]", app);
            lines[line_count++] = strdup(name);
            last = line_count - 1;
        }
        memmove(lines + last + 2, lines + last + 1, (line_count - last - 1) * sizeof *lines);
        lines[last + 1] = strdup(line);
        line_count++;
    }
    unix_path(path, name, sizeof name);
    if (!(f = fopen(name, "w"))) {
        free_lines();
        return 0;
    }
    for (i = 0; i < line_count; i++) fprintf(f, "%s\r\n", lines[i]);
    fclose(f);
    free_lines();
    return 1;
}

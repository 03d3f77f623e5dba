/* Stand-in for the two INI calls of Windows' kernel32 that Tools.vb declares:
   GetPrivateProfileStringA and WritePrivateProfileStringA. A "\" in a path is a separator. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define MAX_LINES 4096

static void unix_path(const char *path, char *out, size_t size) {
    snprintf(out, size, "%s", path);
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
}

static char *trim(char *s) {
    while (isspace((unsigned char)*s)) s++;
    char *end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* Reads the file into lines (without line ends); returns the count, or -1 when it can't be opened. */
static int read_lines(const char *path, char **lines) {
    FILE *f = fopen(path, "r");
    if (!f) return -1;
    char buf[4096];
    int n = 0;
    while (n < MAX_LINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = '\0';
        lines[n++] = strdup(buf);
    }
    fclose(f);
    return n;
}

/* "[section]" line: 1 when it opens the named section, 0 for another section, -1 for no header. */
static int section_of(const char *line, const char *section) {
    char copy[4096];
    snprintf(copy, sizeof copy, "%s", line);
    char *t = trim(copy);
    size_t len = strlen(t);
    if (len < 2 || t[0] != '[' || t[len - 1] != ']') return -1;
    t[len - 1] = '\0';
    return strcasecmp(trim(t + 1), section) == 0;
}

/* The value of "key=value" when the line holds that key, else NULL. */
static char *value_of(const char *line, const char *key, char *copy, size_t size) {
    snprintf(copy, size, "%s", line);
    char *eq = strchr(copy, '=');
    if (!eq) return NULL;
    *eq = '\0';
    if (strcasecmp(trim(copy), key) != 0) return NULL;
    return trim(eq + 1);
}

unsigned int GetPrivateProfileStringA(const char *section, const char *key, const char *deflt,
                                      char *returned, unsigned int size, const char *fileName) {
    char path[4096], copy[4096];
    char *lines[MAX_LINES];
    snprintf(returned, size, "%s", deflt ? deflt : "");
    unix_path(fileName, path, sizeof path);
    int n = read_lines(path, lines), in = 0;
    for (int i = 0; i < n; i++) {
        int s = section_of(lines[i], section);
        if (s >= 0) { in = s; continue; }
        char *v = in ? value_of(lines[i], key, copy, sizeof copy) : NULL;
        if (v) { snprintf(returned, size, "%s", v); break; }
    }
    for (int i = 0; i < n; i++) free(lines[i]);
    return size ? (unsigned int)strlen(returned) : 0;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *fileName) {
    char path[4096], copy[4096];
    char *lines[MAX_LINES];
    unix_path(fileName, path, sizeof path);
    int n = read_lines(path, lines);
    if (n < 0) n = 0;
    int in = 0, sectionEnd = -1, at = -1;
    for (int i = 0; i < n && at < 0; i++) {
        int s = section_of(lines[i], section);
        if (s >= 0) { in = s; if (s) sectionEnd = i + 1; continue; }
        if (!in) continue;
        if (value_of(lines[i], key, copy, sizeof copy)) at = i;
        else if (trim(strcpy(copy, lines[i]))[0]) sectionEnd = i + 1;
    }
    FILE *f = fopen(path, "w");
    if (!f) { for (int i = 0; i < n; i++) free(lines[i]); return 0; }
    int keyAt = at >= 0 ? at : sectionEnd;  /* the key's line, or where it goes in its section */
    for (int i = 0; i <= n; i++) {
        if (i == keyAt) fprintf(f, "%s=%s\r\n", key, value);
        if (i < n && i != at) fprintf(f, "%s\r\n", lines[i]);
    }
    if (sectionEnd < 0) fprintf(f, "[%s]\r\n%s=%s\r\n", section, key, value);
    fclose(f);
    for (int i = 0; i < n; i++) free(lines[i]);
    return 1;
}

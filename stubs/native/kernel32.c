/* Stand-in for the Windows kernel32.dll: GetPrivateProfileStringA only, for clsCommon.ReadINI.
   Section and key are matched without regard to case; the default is copied when either is
   missing; the value is cut to the buffer; the copied length is returned. '\' is taken as '/'. */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    while (isspace((unsigned char)*s)) s++;
    char *end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

static int copy_out(const char *value, char *buffer, int size)
{
    if (buffer == NULL || size <= 0) return 0;
    int n = value ? (int)strlen(value) : 0;
    if (n > size - 1) n = size - 1;
    if (n > 0) memcpy(buffer, value, n);
    buffer[n] = '\0';
    return n;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buffer, int size, const char *fileName)
{
    char path[4096], line[4096];
    snprintf(path, sizeof path, "%s", fileName ? fileName : "");
    for (char *p = path; *p; p++) if (*p == '\\') *p = '/';
    FILE *f = fopen(path, "r");
    if (f == NULL || section == NULL || key == NULL) {
        if (f) fclose(f);
        return copy_out(def, buffer, size);
    }
    int inSection = 0, n = -1;
    while (n < 0 && fgets(line, sizeof line, f)) {
        char *s = trim(line);
        if (*s == '[') {
            char *close = strchr(s, ']');
            if (close) *close = '\0';
            inSection = strcasecmp(trim(s + 1), section) == 0;
        } else if (inSection && *s != ';') {
            char *eq = strchr(s, '=');
            if (eq == NULL) continue;
            *eq = '\0';
            if (strcasecmp(trim(s), key) == 0) n = copy_out(trim(eq + 1), buffer, size);
        }
    }
    fclose(f);
    return n < 0 ? copy_out(def, buffer, size) : n;
}

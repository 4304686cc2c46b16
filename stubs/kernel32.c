/* Stand-in for the Windows kernel32 call GetPrivateProfileStringA, which the program declares with
 * Lib "kernel32"; Mono loads this as libkernel32.so from the exe's folder. It reads the INI file for
 * real: section and key names ignore case, the default is given when either is absent, and the
 * return value is the number of characters copied, without the closing NUL. */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s))
        s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1]))
        *--e = '\0';
    return s;
}

static unsigned int copy_out(const char *value, char *buf, unsigned int size)
{
    size_t n = strlen(value);
    if (size == 0)
        return 0;
    if (n > size - 1)
        n = size - 1;
    memcpy(buf, value, n);
    buf[n] = '\0';
    return (unsigned int)n;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                      char *buf, unsigned int size, const char *file)
{
    char path[4096], line[1024];
    char *p, *s, *eq;
    int in_section = 0;
    FILE *f;

    snprintf(path, sizeof path, "%s", file);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    f = fopen(path, "r");
    while (f && fgets(line, sizeof line, f)) {
        s = trim(line);
        if (*s == '[') {
            p = strchr(s, ']');
            if (p)
                *p = '\0';
            in_section = strcasecmp(trim(s + 1), app) == 0;
        } else if (in_section && (eq = strchr(s, '=')) != NULL) {
            *eq = '\0';
            if (strcasecmp(trim(s), key) == 0) {
                fclose(f);
                return copy_out(trim(eq + 1), buf, size);
            }
        }
    }
    if (f)
        fclose(f);
    return copy_out(def ? def : "", buf, size);
}

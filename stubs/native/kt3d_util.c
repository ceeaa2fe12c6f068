/* Stand-in for the native DLL kt3ddll: helpers shared by its routines. */
#include <stdlib.h>
#include <string.h>
#include "kt3d_util.h"

/* Writes text into the caller's status buffer, padded with spaces and cut to its
   length; the buffer is left alone on success, so only errors call this. */
void set_msg(char **msg, int lmsg, const char *text)
{
    size_t n, i, t = strlen(text);
    if (msg == NULL || *msg == NULL) return;
    n = strlen(*msg);
    if (lmsg >= 0 && (size_t)lmsg < n) n = (size_t)lmsg;
    for (i = 0; i < n; i++) (*msg)[i] = i < t ? text[i] : ' ';
}

/* Opens a file named the Windows way by the callers (defaultpath ends with "\"):
   trailing blanks dropped, backslashes read as slashes. */
FILE *open_file(const char *name, const char *mode)
{
    char *p = strdup(name), *c;
    size_t n = strlen(p);
    FILE *f;
    while (n > 0 && p[n - 1] == ' ') p[--n] = 0;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    f = fopen(p, mode);
    free(p);
    return f;
}

/* Shortest of %.15g / %.17g that reads back to the same double. */
void put_num(FILE *f, double v)
{
    char b[40];
    snprintf(b, sizeof b, "%.15g", v);
    if (strtod(b, NULL) != v) snprintf(b, sizeof b, "%.17g", v);
    fputs(b, f);
}

/* The whole file as a NUL-terminated string, or NULL. */
char *read_all(const char *name)
{
    FILE *f = open_file(name, "rb");
    char *s;
    long n;
    if (f == NULL) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    s = malloc((size_t)n + 1);
    n = (long)fread(s, 1, (size_t)n, f);
    s[n] = 0;
    fclose(f);
    return s;
}

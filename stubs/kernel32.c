/* Stand-in for the Windows kernel32.dll: the three calls that RalmeNia declares, Sleep and the
   private-profile (INI file) calls GetPrivateProfileStringA and WritePrivateProfileStringA.
   Mono loads it as libkernel32.so from the program's folder. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>

void Sleep(int ms)
{
    usleep(ms * 1000);
}

/* Reads the whole file, or gives an empty text when it is absent; '\' in its name is taken as '/'. */
static char *load(const char *name, char *path, size_t size)
{
    FILE *f;
    char *text, *p;
    long n = 0;

    snprintf(path, size, "%s", name);
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    f = fopen(path, "rb");
    if (f && fseek(f, 0, SEEK_END) == 0)
        n = ftell(f);
    text = calloc(1, n + 1);
    if (f) {
        rewind(f);
        n = fread(text, 1, n, f);
        text[n] = 0;
        fclose(f);
    }
    return text;
}

/* Trims the blanks around s[0..*n) and gives its start. */
static const char *trim(const char *s, size_t *n)
{
    while (*n && isspace((unsigned char)*s))
        s++, (*n)--;
    while (*n && isspace((unsigned char)s[*n - 1]))
        (*n)--;
    return s;
}

static int same(const char *s, size_t n, const char *word)
{
    s = trim(s, &n);
    return n == strlen(word) && strncasecmp(s, word, n) == 0;
}

/* Finds key in section app, both without regard to case. Gives the start of the key's line and
   sets *end past it, or gives NULL; *sec is where a new key of the section goes (after its last
   line that is not blank), NULL when the section is absent. */
static char *find(char *text, const char *app, const char *key, char **sec, char **end)
{
    char *line = text, *eol, *next, *p, *mark;
    int in = 0;

    *sec = NULL;
    for (; *line; line = next) {
        eol = line + strcspn(line, "\n");
        next = *eol ? eol + 1 : eol;
        for (p = line; p < eol && isspace((unsigned char)*p); p++)
            ;
        if (*p == '[') {
            mark = memchr(p, ']', eol - p);
            in = mark && same(p + 1, mark - p - 1, app);
            if (in)
                *sec = next;
        } else if (in && p < eol) {
            mark = memchr(p, '=', eol - p);
            if (mark && same(p, mark - p, key)) {
                *end = next;
                return line;
            }
            *sec = next;
        }
    }
    return NULL;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *out, int size,
                             const char *file)
{
    char path[4096], *sec, *end;
    char *text = load(file, path, sizeof path);
    char *line = find(text, app, key, &sec, &end);
    const char *value = def ? def : "";
    size_t n = strlen(value);

    if (line) {
        value = strchr(line, '=') + 1;
        n = end - value;
        value = trim(value, &n);
    }
    if (size <= 0)
        n = 0;
    else {
        if (n > (size_t)size - 1)
            n = size - 1;
        memcpy(out, value, n);
        out[n] = 0;
    }
    free(text);
    return (int)n;
}

/* Replaces the key's line in place, or adds the key to its section, or the section to the file. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char path[4096], *sec, *end;
    char *text = load(file, path, sizeof path);
    char *line = find(text, app, key, &sec, &end);
    char *at = line ? line : sec ? sec : text + strlen(text);
    FILE *f = fopen(path, "wb");

    if (f) {
        fwrite(text, 1, at - text, f);
        if (at > text && at[-1] != '\n')
            fputs("\r\n", f);
        if (!line && !sec)
            fprintf(f, "[%s]\r\n", app);
        fprintf(f, "%s=%s\r\n", key, value);
        fputs(line ? end : at, f);
        fclose(f);
    }
    free(text);
    return f != NULL;
}

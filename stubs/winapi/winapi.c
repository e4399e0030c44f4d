/*
 * Replacement for the Windows functions that EvreTec declares: kernel32's
 * GetPrivateProfileStringA and WritePrivateProfileStringA over real INI files
 * ([section], key=value lines), and shell32's ShellExecuteA, which opens a file
 * with the desktop's opener (xdg-open). Windows paths with "\" are accepted.
 * EvreTec.dll.config maps kernel32, kernel32.dll and shell32.dll to this library.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

#define SE_ERR_FNF 2
#define SE_ERR_NOASSOC 31

static char *local_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* The whole file as lines; *count is set to their number. A missing file has none. */
static char **read_lines(const char *file, int *count)
{
    char **lines = NULL, *line = NULL;
    size_t cap = 0;
    ssize_t len;
    FILE *f = fopen(file, "r");
    *count = 0;
    if (!f)
        return NULL;
    while ((len = getline(&line, &cap, f)) >= 0) {
        while (len > 0 && (line[len - 1] == '\n' || line[len - 1] == '\r'))
            line[--len] = '\0';
        lines = realloc(lines, (*count + 1) * sizeof *lines);
        lines[(*count)++] = strdup(line);
    }
    free(line);
    fclose(f);
    return lines;
}

static void free_lines(char **lines, int count)
{
    while (count > 0)
        free(lines[--count]);
    free(lines);
}

/* A line "[name]" gives 1 and copies the trimmed name into out. */
static int section_of(const char *line, char *out, size_t size)
{
    char buf[1024], *s, *end;
    snprintf(buf, sizeof buf, "%s", line);
    s = trim(buf);
    if (*s != '[' || !(end = strchr(s, ']')))
        return 0;
    *end = '\0';
    snprintf(out, size, "%s", trim(s + 1));
    return 1;
}

/* A line "key=value" in the wanted key gives the position of its value, else NULL. */
static const char *value_of(const char *line, const char *key)
{
    const char *eq = strchr(line, '=');
    char name[1024];
    if (!eq || (size_t)(eq - line) >= sizeof name)
        return NULL;
    memcpy(name, line, eq - line);
    name[eq - line] = '\0';
    return strcasecmp(trim(name), key) == 0 ? eq + 1 : NULL;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char *path = local_path(file), section[1024], value[4096];
    int count, i, in_section = 0, found = 0;
    char **lines = read_lines(path, &count);
    const char *v;
    snprintf(value, sizeof value, "%s", def ? def : "");
    for (i = 0; i < count && !found; i++) {
        if (section_of(lines[i], section, sizeof section))
            in_section = strcasecmp(section, app) == 0;
        else if (in_section && (v = value_of(lines[i], key))) {
            snprintf(value, sizeof value, "%s", v);
            found = 1;
        }
    }
    free_lines(lines, count);
    free(path);
    if (size <= 0)
        return 0;
    snprintf(ret, size, "%s", found ? trim(value) : value);
    return (int)strlen(ret);
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *string,
                               const char *file)
{
    char *path = local_path(file), section[1024];
    int count, i, start = -1, last = -1, key_line = -1;
    char **lines = read_lines(path, &count);
    FILE *f;
    /* The section's header, its last non-blank line and the key's line, where they are. */
    for (i = 0; i < count; i++) {
        if (section_of(lines[i], section, sizeof section)) {
            if (start >= 0)
                break;
            if (strcasecmp(section, app) == 0)
                start = last = i;
        } else if (start >= 0 && *trim(lines[i])) {
            last = i;
            if (key_line < 0 && value_of(lines[i], key))
                key_line = i;
        }
    }
    f = fopen(path, "w");
    free(path);
    if (!f) {
        free_lines(lines, count);
        return 0;
    }
    for (i = 0; i < count; i++) {
        if (i == key_line)
            fprintf(f, "%s=%s\r\n", key, string);
        else
            fprintf(f, "%s\r\n", lines[i]);
        if (i == last && key_line < 0)
            fprintf(f, "%s=%s\r\n", key, string);
    }
    if (start < 0)
        fprintf(f, "[%s]\r\n%s=%s\r\n", app, key, string);
    free_lines(lines, count);
    return fclose(f) == 0;
}

/* The desktop's opener, when one is on PATH. */
static int opener_installed(void)
{
    char *paths = strdup(getenv("PATH") ? getenv("PATH") : ""), *dir, candidate[4096];
    int found = 0;
    for (dir = strtok(paths, ":"); dir && !found; dir = strtok(NULL, ":")) {
        snprintf(candidate, sizeof candidate, "%s/xdg-open", dir);
        found = access(candidate, X_OK) == 0;
    }
    free(paths);
    return found;
}

int ShellExecuteA(int hwnd, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char *path = local_path(file);
    struct stat st;
    pid_t child;
    if (stat(path, &st) != 0) {
        free(path);
        return SE_ERR_FNF;
    }
    if (!opener_installed()) {
        free(path);
        return SE_ERR_NOASSOC;
    }
    child = fork();
    if (child == 0) {
        /* The opener runs on its own: this child ends at once and is waited for. */
        setsid();
        if (fork() == 0) {
            execlp("xdg-open", "xdg-open", path, (char *)NULL);
            _exit(127);
        }
        _exit(0);
    }
    free(path);
    if (child < 0)
        return SE_ERR_NOASSOC;
    waitpid(child, NULL, 0);
    return 42;
}

/*
 * Stand-in for the Windows DLLs that Miruzo declares, for Mono on Linux (mapped by the
 * <dllmap> entries of src/App.config):
 *   KERNEL32.DLL  GetPrivateProfileStringA, WritePrivateProfileStringA  (a real ini file)
 *   SHLWAPI.DLL   PathIsDirectoryA                                      (16 for a folder)
 *   shell32.dll   SHFileOperationA  (FO_DELETE: into the freedesktop trash, or removed)
 *                 ShellExecuteExA   (a plain stand-in for the desktop: reports and succeeds)
 *   user32.dll    SystemParametersInfoA (a plain stand-in for the desktop: reports and succeeds)
 * Strings arrive as UTF-8; the structures mirror the layout of the VB Structure declarations.
 * Reports go to the file named by $MIRUZO_STUB_LOG, else to standard error.
 */
#include <errno.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>

static void report(const char *fmt, ...)
{
    const char *log = getenv("MIRUZO_STUB_LOG");
    FILE *f = log ? fopen(log, "a") : stderr;
    va_list ap;
    if (!f)
        return;
    va_start(ap, fmt);
    vfprintf(f, fmt, ap);
    va_end(ap);
    fputc('\n', f);
    if (log)
        fclose(f);
}

/* ---- KERNEL32.DLL: ini files ---- */

/* Whole file in memory, NUL-terminated; "" when it does not exist. */
static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    long n = 0;
    if (f) {
        fseek(f, 0, SEEK_END);
        n = ftell(f);
        fseek(f, 0, SEEK_SET);
    }
    buf = calloc(1, n + 1);
    if (f) {
        n = fread(buf, 1, n, f);
        buf[n] = 0;
        fclose(f);
    }
    return buf;
}

/* Copies the line's text without surrounding blanks into out; returns its length. */
static size_t trim(const char *s, const char *end, char *out, size_t size)
{
    size_t n;
    while (s < end && (*s == ' ' || *s == '\t'))
        s++;
    while (end > s && (end[-1] == ' ' || end[-1] == '\t' || end[-1] == '\r'))
        end--;
    n = (size_t)(end - s) < size - 1 ? (size_t)(end - s) : size - 1;
    memcpy(out, s, n);
    out[n] = 0;
    return n;
}

/*
 * Finds key in section. *sec_end is set to the end of the section's last non-blank line (or
 * NULL when the section is missing); the key's line is returned as [*line, *line_end) and its
 * value starts at the return value, which is NULL when the key is missing.
 */
static const char *find_key(const char *text, const char *section, const char *key,
                            const char **sec_end, const char **line, const char **line_end)
{
    char name[1024];
    const char *p = text;
    int in_section = 0;
    *sec_end = NULL;
    while (*p) {
        const char *e = strchr(p, '\n');
        const char *eq;
        if (!e)
            e = p + strlen(p);
        trim(p, e, name, sizeof name);
        if (name[0] == '[') {
            char *close = strchr(name, ']');
            if (close)
                *close = 0;
            in_section = strcasecmp(name + 1, section) == 0;
            if (in_section)
                *sec_end = e;
        } else if (in_section) {
            if (name[0])
                *sec_end = e;
            eq = memchr(p, '=', e - p);
            if (eq) {
                trim(p, eq, name, sizeof name);
                if (strcasecmp(name, key) == 0) {
                    *line = p;
                    *line_end = e;
                    return eq + 1;
                }
            }
        }
        p = *e ? e + 1 : e;
    }
    return NULL;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *out, int size, const char *path)
{
    char *text = read_all(path);
    const char *sec_end, *line, *line_end;
    const char *value = find_key(text, section, key, &sec_end, &line, &line_end);
    size_t n;
    if (!value) {
        value = def ? def : "";
        line_end = value + strlen(value);
    }
    n = trim(value, line_end, out, size);
    free(text);
    return (int)n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *path)
{
    char *text = read_all(path);
    const char *sec_end, *line, *line_end;
    const char *found = find_key(text, section, key, &sec_end, &line, &line_end);
    FILE *f = fopen(path, "wb");
    if (!f) {
        free(text);
        return 0;
    }
    if (found) {                        /* replaced in place */
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s", key, value);
        fputs(line_end, f);
    } else if (sec_end) {               /* added after the section's last line */
        fwrite(text, 1, sec_end - text, f);
        fprintf(f, "\n%s=%s", key, value);
        fputs(sec_end, f);
    } else {                            /* a new section at the end */
        size_t n = strlen(text);
        fputs(text, f);
        if (n && text[n - 1] != '\n')
            fputc('\n', f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    }
    free(text);
    return fclose(f) == 0;
}

/* ---- SHLWAPI.DLL ---- */

int PathIsDirectoryA(const char *path)
{
    struct stat st;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode) ? 16 : 0;
}

/* ---- shell32.dll: SHFileOperationA ---- */

typedef struct {
    int hwnd;
    int wFunc;
    const char *pFrom;
    const char *pTo;
    int fFlags;
    int fAnyOperationsAborted;
    int hNameMappings;
    const char *lpszProgressTitle;
} SHFILEOPSTRUCT;

#define FO_DELETE 3
#define FOF_ALLOWUNDO 0x40

static int make_dirs(char *path)
{
    char *p;
    for (p = path + 1; *p; p++) {
        if (*p == '/') {
            *p = 0;
            mkdir(path, 0700);
            *p = '/';
        }
    }
    return mkdir(path, 0700) == 0 || errno == EEXIST ? 0 : -1;
}

static int copy_file(const char *from, const char *to)
{
    char buf[65536];
    size_t n;
    FILE *in = fopen(from, "rb"), *out = in ? fopen(to, "wb") : NULL;
    int rc = in && out ? 0 : -1;
    while (rc == 0 && (n = fread(buf, 1, sizeof buf, in)) > 0)
        if (fwrite(buf, 1, n, out) != n)
            rc = -1;
    if (in)
        fclose(in);
    if (out && fclose(out) != 0)
        rc = -1;
    return rc;
}

/* Moves path into $XDG_DATA_HOME/Trash (default ~/.local/share/Trash) with its .trashinfo. */
static int trash(const char *path)
{
    char trash_dir[4096], files[4096], info[4096], target[4096], info_file[4096];
    char abs[4096], when[32];
    const char *data = getenv("XDG_DATA_HOME");
    const char *base = strrchr(path, '/') ? strrchr(path, '/') + 1 : path;
    struct stat st;
    time_t now = time(NULL);
    FILE *f;
    int i;

    if (data && *data)
        snprintf(trash_dir, sizeof trash_dir, "%s/Trash", data);
    else
        snprintf(trash_dir, sizeof trash_dir, "%s/.local/share/Trash", getenv("HOME"));
    snprintf(files, sizeof files, "%s/files", trash_dir);
    snprintf(info, sizeof info, "%s/info", trash_dir);
    if (make_dirs(files) != 0 || make_dirs(info) != 0 || !realpath(path, abs))
        return -1;

    /* a name already in the trash gets a number */
    snprintf(target, sizeof target, "%s/%s", files, base);
    for (i = 2; lstat(target, &st) == 0; i++)
        snprintf(target, sizeof target, "%s/%s.%d", files, base, i);
    snprintf(info_file, sizeof info_file, "%s/%s.trashinfo", info, strrchr(target, '/') + 1);

    strftime(when, sizeof when, "%Y-%m-%dT%H:%M:%S", localtime(&now));
    f = fopen(info_file, "w");
    if (!f)
        return -1;
    fprintf(f, "[Trash Info]\nPath=%s\nDeletionDate=%s\n", abs, when);
    fclose(f);

    if (rename(abs, target) == 0)
        return 0;
    if (errno == EXDEV && copy_file(abs, target) == 0 && unlink(abs) == 0)
        return 0;
    unlink(info_file);
    return -1;
}

int SHFileOperationA(SHFILEOPSTRUCT *op)
{
    const char *p;
    if (op->wFunc != FO_DELETE)
        return 1;
    /* pFrom is a list of paths, each ended by NUL, the list by a second NUL */
    for (p = op->pFrom; *p; p += strlen(p) + 1) {
        int rc = op->fFlags & FOF_ALLOWUNDO ? trash(p) : unlink(p);
        if (rc != 0) {
            op->fAnyOperationsAborted = 1;
            return 2;
        }
    }
    return 0;
}

/* ---- shell32.dll: ShellExecuteExA ---- */

typedef struct {
    int cbSize;
    int fMask;
    int hWnd;
    const char *lpVerb;
    const char *lpFile;
    const char *lpParameters;
    const char *lpDirectory;
    int nShow;
    int hInstApp;
    int lpIDList;
    const char *lpClass;
    int hkeyClass;
    int dwHotKey;
    int hIcon;
    int hProcess;
} SHELLEXECUTEINFO;

int ShellExecuteExA(SHELLEXECUTEINFO *info)
{
    report("ShellExecuteEx %s %s", info->lpVerb ? info->lpVerb : "open", info->lpFile);
    info->hInstApp = 33;
    return 1;
}

/* ---- user32.dll ---- */

#define SPI_SETDESKWALLPAPER 20

int SystemParametersInfoA(int action, int param, const char *value, int winini)
{
    if (action != SPI_SETDESKWALLPAPER)
        return 0;
    report("SystemParametersInfo SPI_SETDESKWALLPAPER %s", value);
    return 1;
}

/*
 * Stand-in for the vendor's Windows plugin Plugins\x64\fentaToUtil.DLL, called by
 * the fentaTo classes in PMHIP/fentaTo (mapped by the dllmap in PMHIP.exe.config).
 * File calls work on the Linux file system; a failure sets errno to the Win32 code
 * (2 file not found, 3 path not found, 5 access denied, 80 file exists, ...) that
 * Mono hands to Marshal.GetLastWin32Error. The dialogs are shown by zenity.
 * Strings and StringBuilder buffers are UTF-16; backslashes in paths are taken as '/'.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <langinfo.h>
#include <libgen.h>
#include <locale.h>
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;
typedef uint16_t wchar;

/* FileDialog.vb flag bits */
#define SaveOverWritePrompt 0x2
#define AllowMultiSelect 0x200
#define FileMustExist 0x1000
#define SaveCreatePrompt 0x2000

/* UTF-16 -> UTF-8; for a path '\\' -> '/' */
static char *utf8(const wchar *s, int path)
{
    if (!s) return NULL;
    size_t n = 0;
    while (s[n]) n++;
    char *o = malloc(n * 3 + 1), *p = o;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && s[i + 1] >= 0xDC00 && s[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        if (path && c == '\\') c = '/';
        if (c < 0x80) *p++ = c;
        else if (c < 0x800) { *p++ = 0xC0 | c >> 6; *p++ = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { *p++ = 0xE0 | c >> 12; *p++ = 0x80 | (c >> 6 & 0x3F); *p++ = 0x80 | (c & 0x3F); }
        else { *p++ = 0xF0 | c >> 18; *p++ = 0x80 | (c >> 12 & 0x3F); *p++ = 0x80 | (c >> 6 & 0x3F); *p++ = 0x80 | (c & 0x3F); }
    }
    *p = 0;
    return o;
}

/* UTF-8 into a UTF-16 buffer of len units; 0 when it does not fit */
static int put16(wchar *buf, unsigned len, const char *s)
{
    unsigned n = 0;
    for (const unsigned char *p = (const unsigned char *)s; *p;) {
        uint32_t c = *p++;
        int k = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        if (k) c &= 0x3F >> k;
        while (k-- && *p) c = c << 6 | (*p++ & 0x3F);
        if (n + (c >= 0x10000) + 1 >= len) return 0;
        if (c >= 0x10000) { c -= 0x10000; buf[n++] = 0xD800 | c >> 10; buf[n++] = 0xDC00 | (c & 0x3FF); }
        else buf[n++] = c;
    }
    buf[n] = 0;
    return 1;
}

/* errno of a call on path -> Win32 error code */
static int win32(const char *name)
{
    int e = errno;
    struct stat st;
    if (e == ENOENT) {
        char *d = strdup(name);
        int dir = stat(dirname(d), &st) == 0 && S_ISDIR(st.st_mode);
        free(d);
        return dir ? 2 : 3;
    }
    return e == ENOTDIR ? 3 : e == EEXIST ? 80 : e == EACCES || e == EPERM || e == EISDIR ? 5 : e == ENOSPC ? 112 : 31;
}

static int done(int code, char *a, char *b)
{
    free(a); free(b);
    if (code) errno = code;
    return code == 0;
}

/* flag: 1 fail if dst exists, 0x10 copy only when src is newer than dst */
static int copy(const char *s, const char *d, int flag)
{
    struct stat st, dt;
    int in = open(s, O_RDONLY), out, code = 0;
    if (in < 0) return win32(s);
    fstat(in, &st);
    int have = stat(d, &dt) == 0;
    if (S_ISDIR(st.st_mode)) code = 5;
    else if (have && st.st_dev == dt.st_dev && st.st_ino == dt.st_ino) code = 32;
    else if (have && (flag & 0x10) && (dt.st_mtim.tv_sec > st.st_mtim.tv_sec ||
             (dt.st_mtim.tv_sec == st.st_mtim.tv_sec && dt.st_mtim.tv_nsec >= st.st_mtim.tv_nsec))) code = -1;
    else if ((out = open(d, O_WRONLY | O_CREAT | O_TRUNC | (flag & 1 ? O_EXCL : 0), st.st_mode & 0777)) < 0) code = win32(d);
    else {
        char b[65536];
        ssize_t n;
        while ((n = read(in, b, sizeof b)) > 0 || (n < 0 && errno == EINTR))
            if (n > 0 && write(out, b, n) != n) { n = -1; break; }
        if (n < 0) code = win32(d);
        struct timespec t[2] = {{0, UTIME_OMIT}, st.st_mtim}; /* CopyFile keeps the write time */
        futimens(out, t);
        close(out);
    }
    close(in);
    return code < 0 ? 0 : code;
}

int FentaToCopyFile(const wchar *src, const wchar *dst, int flag)
{
    char *s = utf8(src, 1), *d = utf8(dst, 1);
    return done(copy(s, d, flag), s, d);
}

int FentaToMoveFile(const wchar *src, const wchar *dst)
{
    char *s = utf8(src, 1), *d = utf8(dst, 1);
    struct stat st, dt;
    int code = 0;
    if (lstat(s, &st)) code = win32(s);
    else if (lstat(d, &dt) == 0) code = 183; /* ERROR_ALREADY_EXISTS */
    else if (rename(s, d)) {
        if (errno == EXDEV && S_ISREG(st.st_mode)) { if (!(code = copy(s, d, 1)) && unlink(s)) code = win32(s); }
        else code = win32(d);
    }
    return done(code, s, d);
}

int FentaToDeleteFile(const wchar *name)
{
    char *p = utf8(name, 1);
    return done(unlink(p) ? win32(p) : 0, p, NULL);
}

typedef struct { uint32_t lo, hi; } FILETIME;
typedef struct {
    uint32_t dwFileAttributes;
    FILETIME ftCreationTime, ftLastAccessTime, ftLastWriteTime;
    uint32_t nFileSizeHigh, nFileSizeLow, dwReserved0, dwReserved1;
    wchar cFileName[260], cAlternateFileName[14];
} WIN32_FIND_DATA;

static FILETIME filetime(struct statx_timestamp t)
{
    uint64_t v = (uint64_t)(t.tv_sec + 11644473600LL) * 10000000 + t.tv_nsec / 100;
    return (FILETIME){(uint32_t)v, (uint32_t)(v >> 32)};
}

int FentaToGetStatus(const wchar *name, WIN32_FIND_DATA *fd)
{
    char *p = utf8(name, 1);
    struct statx sx;
    if (statx(AT_FDCWD, p, 0, STATX_BASIC_STATS | STATX_BTIME, &sx)) return done(win32(p), p, NULL);
    memset(fd, 0, sizeof *fd);
    fd->dwFileAttributes = S_ISDIR(sx.stx_mode) ? 0x10 : 0x80; /* DIRECTORY / NORMAL */
    fd->ftCreationTime = filetime(sx.stx_mask & STATX_BTIME ? sx.stx_btime : sx.stx_ctime);
    fd->ftLastAccessTime = filetime(sx.stx_atime);
    fd->ftLastWriteTime = filetime(sx.stx_mtime);
    fd->nFileSizeHigh = sx.stx_size >> 32;
    fd->nFileSizeLow = (uint32_t)sx.stx_size;
    return done(0, p, NULL);
}

/* ---- dialogs ---- */

/* runs argv, gives its stdout (trailing newlines cut) and returns its exit code */
static int run(char **argv, char **out)
{
    int fd[2], st = -1;
    pid_t pid;
    size_t n = 0, cap = 4096;
    ssize_t r;
    char *o = malloc(cap);
    posix_spawn_file_actions_t fa;
    /* zenity reads its arguments as UTF-8 only under a UTF-8 locale the C library has */
    char **env = environ, *fix[1024];
    locale_t loc = newlocale(LC_ALL_MASK, "", 0);
    if (!loc || strcmp(nl_langinfo_l(CODESET, loc), "UTF-8")) {
        int k = 0;
        for (char **e = environ; *e && k < 1022; e++) if (strncmp(*e, "LC_ALL=", 7)) fix[k++] = *e;
        fix[k++] = "LC_ALL=C.UTF-8";
        fix[k] = NULL;
        env = fix;
    }
    if (loc) freelocale(loc);
    if (pipe2(fd, O_CLOEXEC)) { free(o); *out = NULL; return -1; }
    posix_spawn_file_actions_init(&fa);
    posix_spawn_file_actions_adddup2(&fa, fd[1], 1);
    int ok = posix_spawnp(&pid, argv[0], &fa, NULL, argv, env) == 0;
    posix_spawn_file_actions_destroy(&fa);
    close(fd[1]);
    while (ok && ((r = read(fd[0], o + n, cap - n - 1)) > 0 || (r < 0 && errno == EINTR)))
        if (r > 0 && (n += r) == cap - 1) o = realloc(o, cap *= 2);
    close(fd[0]);
    while (ok && waitpid(pid, &st, 0) < 0 && errno == EINTR) ;
    while (n && o[n - 1] == '\n') n--;
    o[n] = 0;
    if (!n) { free(o); o = NULL; }
    *out = o;
    return ok && WIFEXITED(st) ? WEXITSTATUS(st) : -1;
}

static char *cat(const char *a, const char *b, const char *c)
{
    char *s;
    return asprintf(&s, "%s%s%s", a, b, c) < 0 ? NULL : s;
}

/* zenity --question (ask) or --error; 1 when answered yes */
static int prompt(int ask, const char *title, const char *text)
{
    char *t = cat("--title=", title ? title : "", ""), *x = cat("--text=", text, ""), *o;
    char *argv[] = {"zenity", ask ? "--question" : "--error", "--no-markup", t, x, NULL};
    int yes = run(argv, &o) == 0;
    free(o); free(t); free(x);
    return yes;
}

/* the first name of the list (one a line) that does not exist, NULL if all do */
static char *missing(const char *list)
{
    for (const char *p = list, *e; p; p = e ? e + 1 : NULL) {
        e = strchr(p, '\n');
        char *one = e ? strndup(p, e - p) : strdup(p);
        if (access(one, F_OK)) return one;
        free(one);
    }
    return NULL;
}

/* mode 0 open, 1 save, 2 folder; the choice, one name a line, or NULL on cancel */
static char *choose(const wchar *wtitle, const wchar *dir, const wchar *file, const wchar *filters,
                    int index, const wchar *wext, unsigned flag, int mode)
{
    char *title = utf8(wtitle, 0), *folder = utf8(dir, 1), *name = utf8(file, 1), *filter = utf8(filters, 0);
    char *ext = utf8(wext, 0), *out = NULL, *argv[64], *own[64]; /* own: to free */
    int argc = 0, nown = 0;
    argv[argc++] = "zenity";
    argv[argc++] = "--file-selection";
    if (title && *title) argv[argc++] = own[nown++] = cat("--title=", title, "");
    if (name && *name == '/') argv[argc++] = own[nown++] = cat("--filename=", name, "");
    else if ((folder && *folder) || (name && *name)) {
        char *t = own[nown++] = cat("/", name ? name : "", "");
        argv[argc++] = own[nown++] = cat("--filename=", folder && *folder ? folder : ".", t);
    }
    if (mode == 2) argv[argc++] = "--directory";
    if (mode == 1) argv[argc++] = "--save";
    if (mode == 1 && (flag & SaveOverWritePrompt)) argv[argc++] = "--confirm-overwrite";
    if (mode == 0 && (flag & AllowMultiSelect)) { argv[argc++] = "--multiple"; argv[argc++] = "--separator=\n"; }
    /* "Name|*.a;*.b|..." -> --file-filter=Name | *.a *.b; the FilterIndex-th (1-based) first, zenity's default */
    int first = argc;
    for (char *f = filter, *pat, *next; f && (pat = strchr(f, '|')) && argc < 30; f = next) {
        *pat++ = 0;
        if ((next = strchr(pat, '|'))) *next++ = 0;
        for (char *c = pat; *c; c++) if (*c == ';') *c = ' ';
        for (char *c; (c = strstr(pat, "*.*"));) memmove(c + 1, c + 3, strlen(c + 3) + 1);
        char *t = own[nown++] = cat("--file-filter=", f, " | ");
        argv[argc] = t = own[nown++] = cat(t, pat, "");
        if (--index == 0) { memmove(&argv[first + 1], &argv[first], (argc - first) * sizeof *argv); argv[first] = t; }
        argc++;
    }
    argv[argc] = NULL;
    for (;;) {
        if (run(argv, &out) != 0) { free(out); out = NULL; }
        if (!out || mode == 2) break;
        char *base = strrchr(out, '/');
        if (mode == 1 && ext && *ext && !strchr(base ? base : out, '.')) { /* DefaultExt */
            char *o = cat(out, *ext == '.' ? "" : ".", ext);
            free(out);
            out = o;
        }
        char *gone = missing(out);
        if (!gone || !(flag & (mode == 1 ? SaveCreatePrompt | FileMustExist : FileMustExist))) { free(gone); break; }
        int ask = mode == 1 && (flag & SaveCreatePrompt);
        char *msg = cat(gone, ask ? "\nこのファイルは存在しません。\n作成しますか?" : "\nファイルが見つかりません。\nファイル名を確認してください。", "");
        int yes = prompt(ask, title, msg);
        free(msg);
        free(gone);
        if (ask && yes) break;
        free(out); /* shown again */
        out = NULL;
    }
    while (nown) free(own[--nown]);
    free(title); free(folder); free(name); free(filter); free(ext);
    return out;
}

/* open dialog sessions: the rest of a multiple choice, walked by FentaToOpenDialogNext */
typedef struct session { int handle; char *all, *next; struct session *link; } session;
static session *sessions;
static int last_handle;

int FentaToOpenDialog(void *wnd, const wchar *title, const wchar *folder, const wchar *name, const wchar *filter,
                      int index, const wchar *ext, wchar *buf, unsigned len, unsigned flag)
{
    char *out = choose(title, folder, name, filter, index, ext, flag, 0), *next;
    if (!out) return 0;
    if ((next = strchr(out, '\n'))) *next++ = 0;
    if (!put16(buf, len, out)) { free(out); return 0; }
    if (!(flag & AllowMultiSelect)) { free(out); return ++last_handle; }
    session *s = malloc(sizeof *s);
    *s = (session){++last_handle, out, next, sessions};
    sessions = s;
    return s->handle;
}

int FentaToOpenDialogNext(int handle, wchar *buf, unsigned len)
{
    for (session *s = sessions; s; s = s->link)
        if (s->handle == handle) {
            char *name = s->next, *end;
            if (!name) return 0;
            if ((end = strchr(name, '\n'))) *end++ = 0;
            s->next = end;
            return put16(buf, len, name);
        }
    return 0;
}

int FentaToOpenDialogClose(int handle)
{
    for (session **p = &sessions; *p; p = &(*p)->link)
        if ((*p)->handle == handle) {
            session *s = *p;
            *p = s->link;
            free(s->all);
            free(s);
            return 1;
        }
    return 0;
}

int FentaToSaveDialog(void *wnd, const wchar *title, const wchar *folder, const wchar *name, const wchar *filter,
                      int index, const wchar *ext, wchar *buf, int len, unsigned flag)
{
    char *out = choose(title, folder, name, filter, index, ext, flag, 1);
    int ok = out && put16(buf, len, out);
    free(out);
    return ok;
}

int FentaToOpenFolderDialog(void *wnd, const wchar *title, const wchar *folder, wchar *buf, int len, int flag)
{
    char *out = choose(title, folder, NULL, NULL, 0, NULL, flag, 2);
    int ok = out && put16(buf, len, out);
    free(out);
    return ok;
}

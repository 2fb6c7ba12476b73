/* Stand-in for the Windows host, for Mono on Linux (libkernel32.so).
 * - kernel32's GetShortPathName: there are no 8.3 names here, so it gives the path itself, and 0
 *   where the path does not exist.
 * - Loaded with LD_PRELOAD, the Windows file system's '\' separator: the C library's file calls
 *   that Mono makes get their path with '\' turned into '/', and mkdir of such a path makes the
 *   missing parents, as Directory.CreateDirectory does on Windows. */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

static const char *unix_path(const char *path, char *buf)
{
    char *p;
    if (!path || !strchr(path, '\\') || strlen(path) >= PATH_MAX)
        return path;
    for (p = strcpy(buf, path); *p; p++)
        if (*p == '\\')
            *p = '/';
    return buf;
}

#define NEXT(name) static __typeof__(name) *next; if (!next) next = dlsym(RTLD_NEXT, #name)
#define PATH_CALL(ret, name, params, ...) \
    ret name params { char buf[PATH_MAX]; NEXT(name); path = unix_path(path, buf); return next(__VA_ARGS__); }

PATH_CALL(int, stat, (const char *path, struct stat *st), path, st)
PATH_CALL(int, lstat, (const char *path, struct stat *st), path, st)
PATH_CALL(int, access, (const char *path, int mode), path, mode)
PATH_CALL(int, rmdir, (const char *path), path)
PATH_CALL(int, unlink, (const char *path), path)
PATH_CALL(DIR *, opendir, (const char *path), path)
PATH_CALL(int, chdir, (const char *path), path)
PATH_CALL(int, chmod, (const char *path, mode_t mode), path, mode)
PATH_CALL(char *, realpath, (const char *path, char *resolved), path, resolved)
PATH_CALL(FILE *, fopen, (const char *path, const char *mode), path, mode)
PATH_CALL(int, execve, (const char *path, char *const argv[], char *const envp[]), path, argv, envp)

#define OPEN_CALL(name) \
    int name(const char *path, int flags, ...) \
    { \
        char buf[PATH_MAX]; mode_t mode = 0; va_list ap; \
        NEXT(name); \
        va_start(ap, flags); \
        if (flags & (O_CREAT | O_TMPFILE)) mode = va_arg(ap, mode_t); \
        va_end(ap); \
        return next(unix_path(path, buf), flags, mode); \
    }
OPEN_CALL(open)
OPEN_CALL(open64)

int rename(const char *from, const char *to)
{
    char buf[PATH_MAX], buf2[PATH_MAX];
    NEXT(rename);
    return next(unix_path(from, buf), unix_path(to, buf2));
}

int mkdir(const char *path, mode_t mode)
{
    char buf[PATH_MAX], *s;
    NEXT(mkdir);
    if (unix_path(path, buf) != buf)
        return next(path, mode);
    for (s = buf + 1; (s = strchr(s, '/')); *s++ = '/') {
        *s = 0;
        next(buf, mode);
    }
    return next(buf, mode);
}

unsigned int GetShortPathName(const char *longPath, char *shortPath, unsigned int size)
{
    char buf[PATH_MAX];
    struct stat st;
    size_t n = strlen(longPath);
    NEXT(stat);
    if (next(unix_path(longPath, buf), &st) != 0)
        return 0;
    if (!shortPath || size <= n)
        return n + 1;
    memcpy(shortPath, longPath, n + 1);
    return n;
}

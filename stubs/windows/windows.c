/*
 * Stand-in for the parts of Windows that the program calls and Linux lacks. The build compiles
 * this file into libkernel32.so, libshlwapi.so and libuser32.so beside each program, where Mono
 * finds them for the program's Declare statements; the start commands also load it with
 * LD_PRELOAD, so that opendir() reads "\" as "/" (with MONO_IOMAP=all, see README).
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <dirent.h>
#include <dlfcn.h>
#include <limits.h>
#include <string.h>
#include <sys/stat.h>

#define SM_CXVSCROLL 2
#define SM_CYHSCROLL 3
#define DRIVE_NO_ROOT_DIR 1
#define DRIVE_FIXED 3

static int is_separator(char c)
{
    return c == '\\' || c == '/';
}

static void to_unix(const char *path, char *out)
{
    size_t i;
    for (i = 0; path[i] && i < PATH_MAX - 1; i++)
        out[i] = path[i] == '\\' ? '/' : path[i];
    out[i] = 0;
}

/* user32: the scroll bar sizes; 0 for any other metric. */
int GetSystemMetrics(int index)
{
    return index == SM_CXVSCROLL || index == SM_CYHSCROLL ? 17 : 0;
}

/* shlwapi: cuts the path in place to its root: "X:\", "\\server\share" or "/". */
long PathStripToRootA(char *path)
{
    char *p;
    int separators = 0;

    if (isalpha((unsigned char)path[0]) && path[1] == ':') {
        path[is_separator(path[2]) ? 3 : 2] = 0;
        return 1;
    }
    if (is_separator(path[0]) && is_separator(path[1])) {
        /* A UNC path keeps its server and share names. */
        for (p = path + 2; *p; p++)
            if (is_separator(*p) && ++separators == 2) {
                *p = 0;
                break;
            }
        return 1;
    }
    if (is_separator(path[0])) {
        path[1] = 0;
        return 1;
    }
    path[0] = 0;
    return 0;
}

/* kernel32: a root that is an existing folder here counts as a fixed drive. */
long GetDriveTypeA(const char *root)
{
    char unix_path[PATH_MAX];
    struct stat info;

    to_unix(root, unix_path);
    return stat(unix_path, &info) == 0 && S_ISDIR(info.st_mode) ? DRIVE_FIXED : DRIVE_NO_ROOT_DIR;
}

DIR *opendir(const char *name)
{
    static DIR *(*real_opendir)(const char *);
    char unix_path[PATH_MAX];

    if (!real_opendir)
        real_opendir = (DIR *(*)(const char *))dlsym(RTLD_NEXT, "opendir");
    to_unix(name, unix_path);
    return real_opendir(unix_path);
}

/*
 * Stand-in for the three Windows kernel32 functions that App.NativeMethods (App/PInvoke.vb)
 * imports: FindFirstFile, FindNextFile and FindClose. Windows DLLs are not to be had here, so
 * this small library does the same work with opendir, readdir and stat. It is built as
 * libkernel32.so beside App.exe, where mono looks for "kernel32".
 *
 * Mono binds CharSet.Auto on Linux to the "A" entry points and passes strings as UTF-8, so
 * only FindFirstFileA and FindNextFileA exist, and the find data holds char names.
 * Paths come in Windows form ("folder\*"): every "\" is read as "/", and the last part is
 * the name pattern.
 */
#include <dirent.h>
#include <fnmatch.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

typedef struct { uint32_t low, high; } FILETIME;

/* The layout of PInvoke.vb's FindData. */
typedef struct {
    uint32_t attributes;
    FILETIME creation, lastAccess, lastWrite;
    uint32_t sizeHigh, sizeLow, reserved0, reserved1;
    char fileName[260];
    char alternateFileName[14];
} FIND_DATA;

typedef struct {
    DIR *dir;
    char *folder;
    char *pattern;
} FIND_HANDLE;

#define INVALID_HANDLE ((void *)(intptr_t)-1)

/* Seconds since 1970 as 100-nanosecond intervals since 1601, the FILETIME count. */
static FILETIME to_filetime(struct timespec t)
{
    uint64_t v = ((uint64_t)t.tv_sec + 11644473600ULL) * 10000000ULL + t.tv_nsec / 100;
    FILETIME f = { (uint32_t)v, (uint32_t)(v >> 32) };
    return f;
}

/* Reads entries until one matches the pattern and fills data from it; 0 when none is left. */
static int next_entry(FIND_HANDLE *h, FIND_DATA *data)
{
    struct dirent *entry;
    while ((entry = readdir(h->dir)) != NULL) {
        if (fnmatch(h->pattern, entry->d_name, 0) != 0) continue;
        size_t len = strlen(h->folder) + strlen(entry->d_name) + 2;
        char *path = malloc(len);
        struct stat st;
        strcpy(path, h->folder);
        strcat(path, "/");
        strcat(path, entry->d_name);
        int ok = stat(path, &st) == 0;
        free(path);
        memset(data, 0, sizeof *data);
        if (ok) {
            if (S_ISDIR(st.st_mode)) data->attributes |= 0x10;
            if ((st.st_mode & 0222) == 0) data->attributes |= 0x1;
            data->lastAccess = to_filetime(st.st_atim);
            data->lastWrite = to_filetime(st.st_mtim);
            if (!S_ISDIR(st.st_mode)) {
                data->sizeHigh = (uint32_t)((uint64_t)st.st_size >> 32);
                data->sizeLow = (uint32_t)st.st_size;
            }
        }
        /* Names beginning with a dot are the hidden ones here. */
        if (entry->d_name[0] == '.' && strcmp(entry->d_name, ".") && strcmp(entry->d_name, ".."))
            data->attributes |= 0x2;
        if (data->attributes == 0) data->attributes = 0x80;
        strncpy(data->fileName, entry->d_name, sizeof data->fileName - 1);
        return 1;
    }
    return 0;
}

void *FindFirstFileA(const char *fileName, FIND_DATA *data)
{
    FIND_HANDLE *h = calloc(1, sizeof *h);
    char *p;
    h->folder = strdup(fileName);
    for (p = h->folder; *p; p++) if (*p == '\\') *p = '/';
    p = strrchr(h->folder, '/');
    h->pattern = strdup(p ? p + 1 : "");
    if (p) {
        *p = '\0';
        h->dir = opendir(p == h->folder ? "/" : h->folder);
    }
    if (h->dir != NULL && next_entry(h, data)) return h;
    if (h->dir != NULL) closedir(h->dir);
    free(h->folder);
    free(h->pattern);
    free(h);
    return INVALID_HANDLE;
}

int FindNextFileA(void *handle, FIND_DATA *data)
{
    return next_entry((FIND_HANDLE *)handle, data);
}

int FindClose(void *handle)
{
    FIND_HANDLE *h = handle;
    closedir(h->dir);
    free(h->folder);
    free(h->pattern);
    free(h);
    return 1;
}

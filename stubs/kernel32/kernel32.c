/* Stand-in for the Windows kernel32 file calls that part 005 declares with DllImport("kernel32")
 * (outside code, a Windows DLL not to be had): CreateFile, ReadFile, WriteFile, SetFilePointer and
 * SetEndOfFile over POSIX files, built as libkernel32.so. A handle is the file descriptor. Errors are
 * left in errno as Win32 error numbers, where Marshal.GetLastWin32Error (Err.LastDllError) reads them.
 * Sharing modes are not enforced (POSIX files have none).
 * Mono's SafeFileHandle cannot close a descriptor it did not open, so this library closes its own:
 * CreateFile first closes each descriptor it handed out earlier whose path has since been moved or
 * deleted or now names the same file again (a file is never held open twice by the caller). */
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/types.h>
#include <unistd.h>

#define GENERIC_READ 0x80000000u
#define GENERIC_WRITE 0x40000000u

static int win32_error(int e)
{
    switch (e) {
    case ENOENT: return 2;   /* ERROR_FILE_NOT_FOUND */
    case ENOTDIR: return 3;  /* ERROR_PATH_NOT_FOUND */
    case EMFILE: return 4;   /* ERROR_TOO_MANY_OPEN_FILES */
    case EACCES: case EPERM: case EROFS: case EISDIR: return 5; /* ERROR_ACCESS_DENIED */
    case EBADF: return 6;    /* ERROR_INVALID_HANDLE */
    case EEXIST: return 80;  /* ERROR_FILE_EXISTS */
    case ENOSPC: return 112; /* ERROR_DISK_FULL */
    default: return 31;      /* ERROR_GEN_FAILURE */
    }
}

/* UTF-16 name to UTF-8; NULL when out of memory. */
static char *utf8_name(const uint16_t *w)
{
    size_t n = 0, i, o = 0;
    while (w[n]) n++;
    char *s = malloc(n * 3 + 1);
    if (!s) return NULL;
    for (i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && w[i + 1] >= 0xDC00 && w[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) s[o++] = (char)c;
        else if (c < 0x800) { s[o++] = 0xC0 | (c >> 6); s[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { s[o++] = 0xE0 | (c >> 12); s[o++] = 0x80 | ((c >> 6) & 0x3F); s[o++] = 0x80 | (c & 0x3F); }
        else { s[o++] = 0xF0 | (c >> 18); s[o++] = 0x80 | ((c >> 12) & 0x3F); s[o++] = 0x80 | ((c >> 6) & 0x3F); s[o++] = 0x80 | (c & 0x3F); }
    }
    s[o] = 0;
    return s;
}

#define MAX_OPEN 256
static struct { int fd; dev_t dev; ino_t ino; char *path; } opened[MAX_OPEN];
static int opened_count;

/* Closes the descriptors handed out earlier that are done with (see the top). */
static void close_finished(const char *path)
{
    struct stat now, then, target;
    int have_target = stat(path, &target) == 0;
    int i = 0;
    while (i < opened_count) {
        int done = fstat(opened[i].fd, &then) != 0 || then.st_dev != opened[i].dev || then.st_ino != opened[i].ino
            || stat(opened[i].path, &now) != 0 || now.st_dev != opened[i].dev || now.st_ino != opened[i].ino
            || (have_target && target.st_dev == opened[i].dev && target.st_ino == opened[i].ino)
            || opened_count == MAX_OPEN;
        if (done) {
            close(opened[i].fd);
            free(opened[i].path);
            opened[i] = opened[--opened_count];
        } else
            i++;
    }
}

static void remember(int fd, char *path)
{
    struct stat st;
    if (fstat(fd, &st) != 0) { free(path); return; }
    opened[opened_count].fd = fd;
    opened[opened_count].dev = st.st_dev;
    opened[opened_count].ino = st.st_ino;
    opened[opened_count].path = path;
    opened_count++;
}

intptr_t CreateFile(const uint16_t *name, uint32_t access, int32_t share, intptr_t security,
                    int32_t disposition, int32_t flags, intptr_t template_file)
{
    int mode, fd;
    char *path;
    (void)share; (void)security; (void)flags; (void)template_file;
    if ((access & GENERIC_READ) && (access & GENERIC_WRITE)) mode = O_RDWR;
    else if (access & GENERIC_WRITE) mode = O_WRONLY;
    else mode = O_RDONLY;
    switch (disposition) {
    case 1: mode |= O_CREAT | O_EXCL; break;  /* CREATE_NEW */
    case 2: mode |= O_CREAT | O_TRUNC; break; /* CREATE_ALWAYS */
    case 3: break;                            /* OPEN_EXISTING */
    case 4: mode |= O_CREAT; break;           /* OPEN_ALWAYS */
    case 5: mode |= O_TRUNC; break;           /* TRUNCATE_EXISTING */
    default: errno = 87; return -1;           /* ERROR_INVALID_PARAMETER */
    }
    path = utf8_name(name);
    if (!path) { errno = 8; return -1; }      /* ERROR_NOT_ENOUGH_MEMORY */
    close_finished(path);
    fd = open(path, mode | O_CLOEXEC, 0666);
    if (fd < 0) { free(path); errno = win32_error(errno); return -1; }
    remember(fd, path);
    errno = 0;
    return fd;
}

int32_t ReadFile(intptr_t handle, uint8_t *buffer, int32_t count, int32_t *read_count, intptr_t overlapped)
{
    int32_t done = 0;
    (void)overlapped;
    while (done < count) {
        ssize_t n = read((int)handle, buffer + done, (size_t)(count - done));
        if (n < 0) { if (errno == EINTR) continue; errno = win32_error(errno); if (read_count) *read_count = done; return 0; }
        if (n == 0) break;
        done += (int32_t)n;
    }
    if (read_count) *read_count = done;
    errno = 0;
    return 1;
}

int32_t WriteFile(intptr_t handle, const uint8_t *buffer, int32_t count, int32_t *written, intptr_t overlapped)
{
    int32_t done = 0;
    (void)overlapped;
    while (done < count) {
        ssize_t n = write((int)handle, buffer + done, (size_t)(count - done));
        if (n < 0) { if (errno == EINTR) continue; errno = win32_error(errno); if (written) *written = done; return 0; }
        done += (int32_t)n;
    }
    if (written) *written = done;
    errno = 0;
    return 1;
}

/* Returns the low 32 bits of the new position, 0xFFFFFFFF on error. */
int64_t SetFilePointer(intptr_t handle, int32_t distance, int32_t *distance_high, int32_t method)
{
    off_t offset = distance_high ? (off_t)(((int64_t)*distance_high << 32) | (uint32_t)distance) : (off_t)distance;
    int whence = method == 1 ? SEEK_CUR : method == 2 ? SEEK_END : SEEK_SET;
    off_t pos = lseek((int)handle, offset, whence);
    if (pos < 0) { errno = win32_error(errno); return 0xFFFFFFFFu; }
    if (distance_high) *distance_high = (int32_t)((int64_t)pos >> 32);
    errno = 0;
    return (uint32_t)pos;
}

int32_t SetEndOfFile(intptr_t handle)
{
    off_t pos = lseek((int)handle, 0, SEEK_CUR);
    if (pos < 0 || ftruncate((int)handle, pos) != 0) { errno = win32_error(errno); return 0; }
    errno = 0;
    return 1;
}

/* Stand-in, loaded with LD_PRELOAD into Mono, for two things of the Windows machine WaterNet was
 * written for that Mono on Linux lacks:
 * - the USB serial line to the base station: with socat's pseudo-terminal pair (stubs/line.sh)
 *   Mono's SerialPort must open a pty, and the kernel answers ENOTTY to the modem-line ioctls on
 *   it; here a failed TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC succeeds, TIOCMGET reporting CTS, DSR
 *   and CD;
 * - paths with backslashes ("C:\WATERNET\LOGS\..."): MONO_IOMAP=all maps them when a file is
 *   opened but File.Exists stays false; here stat() and lstat() try the path with '/' when the
 *   path as given is not found.
 * Every other call goes to the real function.
 * Build: gcc -shared -fPIC -o stubs/preload.so stubs/preload.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <string.h>
#include <sys/ioctl.h>
#include <sys/stat.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && arg)
            *(int *)arg = TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        rc = 0;
    }
    return rc;
}

static int with_slashes(int (*real)(const char *, struct stat *), const char *path, struct stat *st)
{
    char mapped[4096];
    char *p;
    int rc = real(path, st);

    if (rc == -1 && errno == ENOENT && strchr(path, '\\') && strlen(path) < sizeof mapped) {
        strcpy(mapped, path);
        for (p = mapped; *p; p++)
            if (*p == '\\')
                *p = '/';
        rc = real(mapped, st);
    }
    return rc;
}

int stat(const char *path, struct stat *st)
{
    static int (*real_stat)(const char *, struct stat *);
    if (!real_stat)
        real_stat = (int (*)(const char *, struct stat *))dlsym(RTLD_NEXT, "stat");
    return with_slashes(real_stat, path, st);
}

int lstat(const char *path, struct stat *st)
{
    static int (*real_lstat)(const char *, struct stat *);
    if (!real_lstat)
        real_lstat = (int (*)(const char *, struct stat *))dlsym(RTLD_NEXT, "lstat");
    return with_slashes(real_lstat, path, st);
}

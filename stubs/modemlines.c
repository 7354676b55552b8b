/* Stand-in for the USB serial line to the base station: with socat's pseudo-terminal pair
 * (stubs/line.sh) this LD_PRELOAD library lets Mono's SerialPort open a pty. The kernel answers
 * ENOTTY to the modem-line ioctls on a pty; here a failed TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC
 * succeeds, TIOCMGET reporting CTS, DSR and CD. Every other call goes to the real ioctl().
 * Build: gcc -shared -fPIC -o stubs/modemlines.so stubs/modemlines.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>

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

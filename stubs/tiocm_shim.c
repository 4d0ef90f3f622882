/* Stand-in for a virtual COM port driver's modem lines (not the project's code).
 * An LD_PRELOAD library: a pseudo-terminal refuses TIOCMGET, TIOCMSET, TIOCMBIS and
 * TIOCMBIC ("Inappropriate ioctl for device"), which Mono's SerialPort.Open uses for
 * RTS and DTR. On a pseudo-terminal they succeed here, over one modem-line word kept
 * for the process, as a virtual COM port's driver lets them succeed.
 * Build: gcc -shared -fPIC -o tiocm_shim.so tiocm_shim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int modem_lines;

static int is_pty(int fd)
{
    struct stat st;
    /* Unix98 pseudo-terminal slaves have majors 136 to 143. */
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode)
        && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)
        && is_pty(fd)) {
        int *bits = arg;
        switch (request) {
        case TIOCMGET: *bits = modem_lines; break;
        case TIOCMSET: modem_lines = *bits; break;
        case TIOCMBIS: modem_lines |= *bits; break;
        case TIOCMBIC: modem_lines &= ~*bits; break;
        }
        return 0;
    }
    return real_ioctl(fd, request, arg);
}

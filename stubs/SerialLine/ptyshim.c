/*
 * Stand-in for a serial port's modem lines (part of the serial-line stand-in, see
 * serial-line.sh). Mono's SerialPort sets DTR and RTS with TIOCMGET/TIOCMSET ioctls, which a
 * pseudo-terminal refuses, so the port cannot open on a pty. Preloaded with LD_PRELOAD, this
 * keeps those bits per descriptor when the real ioctl refuses them; every other call is passed
 * on unchanged.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

#define MAX_FD 4096
static int modem_bits[MAX_FD];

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
    if (rc == -1 && (errno == ENOTTY || errno == EINVAL) && fd >= 0 && fd < MAX_FD && arg) {
        int *bits = (int *)arg;
        switch (request) {
        case TIOCMGET: *bits = modem_bits[fd]; return 0;
        case TIOCMSET: modem_bits[fd] = *bits; return 0;
        case TIOCMBIS: modem_bits[fd] |= *bits; return 0;
        case TIOCMBIC: modem_bits[fd] &= ~*bits; return 0;
        }
    }
    return rc;
}

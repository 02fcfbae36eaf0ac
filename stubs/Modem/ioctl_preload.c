/* Stand-in for a real serial port's modem-control lines, used with the fake modem (modem.py).
 * Mono's SerialPort.Open sets DTR/RTS and reads the lines with ioctl TIOCMBIS, TIOCMBIC, TIOCMGET and
 * TIOCMSET, which a pseudo-terminal refuses ("Inappropriate ioctl for device"). Preloaded
 * (LD_PRELOAD=.../ioctl_preload.so), it answers those four on a terminal that refuses them, keeping
 * the lines the program set and reporting CTS, DSR and CD as up; every other call goes to the C library. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

static int lines = 0;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int rc = real(fd, request, arg);
    int *bits = arg;
    if (rc == 0 || (errno != ENOTTY && errno != EINVAL) || !isatty(fd))
        return rc;
    switch (request) {
    case TIOCMGET: *bits = lines | TIOCM_CTS | TIOCM_DSR | TIOCM_CD; return 0;
    case TIOCMSET: lines = *bits; return 0;
    case TIOCMBIS: lines |= *bits; return 0;
    case TIOCMBIC: lines &= ~*bits; return 0;
    }
    return rc;
}

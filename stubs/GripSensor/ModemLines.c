/* Stand-in for the modem control lines (DTR, RTS, CTS ...) of a serial port, which a pseudo-terminal lacks, so that
 * Mono's SerialPort opens the grip-force sensor stand-in's pty (grip_sensor.py) for 019 LanleRio. Loaded with
 * LD_PRELOAD, it answers the four modem-line requests (TIOCMGET, TIOCMSET, TIOCMBIS, TIOCMBIC) itself when the real
 * ioctl refuses them with ENOTTY, keeping the line bits in one variable; every other call is the real ioctl.
 * Built by gcc as libModemLines.so when 019 builds. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    int *bits = va_arg(args, int *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, bits);
    if (result == -1 && errno == ENOTTY) {
        switch (request) {
        case TIOCMGET: *bits = lines; return 0;
        case TIOCMSET: lines = *bits; return 0;
        case TIOCMBIS: lines |= *bits; return 0;
        case TIOCMBIC: lines &= ~*bits; return 0;
        }
    }
    return result;
}

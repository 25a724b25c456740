/* Stand-in for the modem lines of a serial port, for the transmitter stand-in's pseudo-terminal.
 * Mono's SerialPort.Open reads and sets DTR/RTS with TIOCMGET/TIOCMSET, which a pseudo-terminal
 * answers with ENOTTY, so Open throws. Loaded with LD_PRELOAD by stubs/serial-line.sh, this
 * answers those modem-line calls on a terminal that has no modem lines; every other call, and
 * every call on a real serial port, goes to the system as it is. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int result;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result < 0 && errno == ENOTTY && isatty(fd)) {
        switch (request) {
        case TIOCMGET:
            *(int *)arg = 0;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        }
    }
    return result;
}

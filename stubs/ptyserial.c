/* Stand-in for a USB serial adapter's driver: an LD_PRELOAD library that lets Mono's SerialPort
 * open a pseudo-terminal. A pty drops PARENB, so tcsetattr answers EINVAL for the panel's odd
 * parity, and the modem-line ioctls (DTR, RTS) answer ENOTTY. Exactly those failures become
 * success (TIOCMGET reports no lines); everything else passes through. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

int tcsetattr(int fd, int actions, const struct termios *termios_p)
{
    static int (*real)(int, int, const struct termios *);
    if (!real)
        real = dlsym(RTLD_NEXT, "tcsetattr");
    int result = real(fd, actions, termios_p);
    if (result == -1 && errno == EINVAL)
        return 0;
    return result;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    if (!real)
        real = dlsym(RTLD_NEXT, "ioctl");
    va_list args;
    va_start(args, request);
    void *argument = va_arg(args, void *);
    va_end(args);
    int result = real(fd, request, argument);
    if (result == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)argument = 0;
        return 0;
    }
    return result;
}

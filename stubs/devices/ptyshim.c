/*
 * Stand-in for a serial port on a pseudo-terminal, preloaded with LD_PRELOAD.
 * Mono's SerialPort sets the line's character size and parity and then RTS and DTR when it opens
 * a port. A pty keeps 8 bits and no parity, so tcsetattr (which checks what took effect) fails
 * with EINVAL, and it refuses the modem-line ioctls with ENOTTY. Where the real call refuses, this
 * answers as a serial port would: tcsetattr succeeds when all else took effect, and TIOCMGET,
 * TIOCMSET, TIOCMBIS and TIOCMBIC keep the line bits per file descriptor. Every other call
 * passes on.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

#define MAX_FD 1024
#define FRAMING (CSIZE | PARENB | PARODD | CSTOPB)
static int modem_lines[MAX_FD];

int tcsetattr(int fd, int actions, const struct termios *wanted)
{
    static int (*real_tcsetattr)(int, int, const struct termios *);
    struct termios now;
    if (!real_tcsetattr)
        real_tcsetattr = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    int result = real_tcsetattr(fd, actions, wanted);
    if (result == 0 || errno != EINVAL || tcgetattr(fd, &now) != 0)
        return result;
    if ((now.c_cflag & ~FRAMING) == (wanted->c_cflag & ~FRAMING) && now.c_iflag == wanted->c_iflag
        && now.c_oflag == wanted->c_oflag && now.c_lflag == wanted->c_lflag)
        return 0;
    errno = EINVAL;
    return result;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    int *bits = va_arg(args, int *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, bits);
    if (result == 0 || errno != ENOTTY || fd < 0 || fd >= MAX_FD)
        return result;
    switch (request) {
    case TIOCMGET: *bits = modem_lines[fd]; return 0;
    case TIOCMSET: modem_lines[fd] = *bits; return 0;
    case TIOCMBIS: modem_lines[fd] |= *bits; return 0;
    case TIOCMBIC: modem_lines[fd] &= ~*bits; return 0;
    }
    return result;
}

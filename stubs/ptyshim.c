/* ptyshim.c - LD_PRELOAD stand-in for the modem control lines (DTR, RTS, CTS, DSR, CD, RI)
 * that a Linux pseudo-terminal lacks. Mono's SerialPort sets DTR/RTS on Open, and on a pty
 * the TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC ioctls fail with ENOTTY, so the port cannot open.
 * This library tries the real ioctl first; if one of those four requests fails with
 * ENOTTY/EINVAL on a terminal, it answers from a per-fd line-state word and returns 0.
 * Every other ioctl goes straight to the real one. A real serial adapter never reaches the
 * fallback.
 * Build: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl
 * Use:   LD_PRELOAD=/path/to/ptyshim.so mono Program.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

#define MAXFD 1024
static int lines[MAXFD];           /* modem-line state word per fd (TIOCM_* bits) */
static int (*real_ioctl)(int, unsigned long, ...);

int ioctl(int fd, unsigned long request, ...)
{
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    int rc = real_ioctl(fd, request, arg);
    if (rc == 0 || fd < 0 || fd >= MAXFD)
        return rc;
    if (request != TIOCMGET && request != TIOCMSET && request != TIOCMBIS && request != TIOCMBIC)
        return rc;

    int err = errno;
    if ((err != ENOTTY && err != EINVAL) || !isatty(fd) || arg == NULL) {
        errno = err;
        return rc;
    }

    int *bits = (int *)arg;
    switch (request) {
    case TIOCMGET: *bits = lines[fd]; break;
    case TIOCMSET: lines[fd] = *bits; break;
    case TIOCMBIS: lines[fd] |= *bits; break;
    case TIOCMBIC: lines[fd] &= ~*bits; break;
    }
    errno = 0;
    return 0;
}

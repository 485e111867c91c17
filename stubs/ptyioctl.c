/* Stand-in for a real serial port's modem lines, for running TelmeTra on a pseudo-terminal.
 * Loaded with LD_PRELOAD under Mono: the Linux pty driver does not implement TIOCMGET/TIOCMSET/
 * TIOCMBIS/TIOCMBIC, which Mono's SerialPort uses on Open to set DTR and RTS. Where the real
 * ioctl refuses one of these, it succeeds here, and TIOCMGET reports CTS, DSR and CD. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && (errno == ENOTTY || errno == EINVAL)) {
        switch (request) {
        case TIOCMGET:
            *(int *)arg = TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        }
    }
    return rc;
}

/*
 * ptyfix: an LD_PRELOAD shim so Mono can open a pseudo-terminal as a serial port.
 *
 * Why it is here: the probe stand-in (stubs/ProbeStandIn) is reached through a pseudo-terminal
 * made by socat (/dev/ttyUSB0). Mono 6.8's SerialPort.Open fails on a pseudo-terminal on this
 * kernel with "IOException: Inappropriate ioctl for device", because ioctl(TIOCMGET) (read the
 * modem lines) answers ENOTTY there. A pseudo-terminal has no modem lines, so this shim makes
 * TIOCMGET report 0 lines and TIOCMSET / TIOCMBIS / TIOCMBIC succeed doing nothing, but only
 * when the real call fails with ENOTTY or EINVAL on a terminal. Every other ioctl, and every
 * call that succeeds, passes straight through. It changes nothing for real serial ports.
 *
 * Build: gcc -shared -fPIC -O2 -o stubs/ptyfix/ptyfix.so stubs/ptyfix/ptyfix.c -ldl
 * Use:   LD_PRELOAD=/abs/path/stubs/ptyfix/ptyfix.so mono Program.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <stddef.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

typedef int (*ioctl_fn)(int, unsigned long, ...);

int ioctl(int fd, unsigned long req, ...)
{
    static ioctl_fn real_ioctl;
    va_list ap;
    void *arg;
    int rc, err;

    va_start(ap, req);
    arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl) {
        real_ioctl = (ioctl_fn)dlsym(RTLD_NEXT, "ioctl");
        if (!real_ioctl) {
            errno = ENOSYS;
            return -1;
        }
    }

    rc = real_ioctl(fd, req, arg);
    if (rc != -1)
        return rc;
    if (req != TIOCMGET && req != TIOCMSET && req != TIOCMBIS && req != TIOCMBIC)
        return rc;

    err = errno;
    if ((err == ENOTTY || err == EINVAL) && isatty(fd)) {
        if (req == TIOCMGET && arg != NULL)
            *(int *)arg = 0;
        errno = err; /* leave errno as it was; success is signalled by the 0 */
        return 0;
    }
    errno = err;
    return rc;
}

/*
 * ptyserial: a stand-in for the modem lines of a USB serial adapter, which a pseudo-terminal
 * lacks. Loaded with LD_PRELOAD into Mono so that SerialPort.Open works on the socat pty that
 * stands in for the unit's USB port: since Linux 5.13 the modem-line ioctls (TIOCMGET,
 * TIOCMSET, TIOCMBIS, TIOCMBIC) fail on a pty with ENOTTY, and Mono's SerialPort gives up when
 * it sets DTR and RTS. On a pty those calls now succeed and report no lines raised; every other
 * call goes through unchanged.
 * Built by stubs/UnitStandIn/UnitStandIn.vbproj into stubs/ptyserial/bin/libptyserial.so.
 */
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
    int ret;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    ret = real_ioctl(fd, request, arg);
    if (ret == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && arg)
            *(int *)arg = 0;
        return 0;
    }
    return ret;
}

/* Stand-in for the modem lines of a USB serial adapter. A pseudo-terminal has no modem lines,
 * so Mono's SerialPort.Open fails on one (TIOCMGET: "Inappropriate ioctl for device"). Loaded
 * with LD_PRELOAD, this ioctl answers the four modem-line requests with success when the real
 * call fails with ENOTTY: TIOCMGET reports no line set, the others change nothing. Every other
 * request goes to the real ioctl. Built by src/pblock.vbproj as libpty_modem.so beside pblock.exe. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <stddef.h>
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
    if (real_ioctl == NULL)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    ret = real_ioctl(fd, request, arg);
    if (ret == -1 && errno == ENOTTY) {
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
    return ret;
}

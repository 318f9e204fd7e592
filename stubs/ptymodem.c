/* Stand-in for a real serial port's modem lines, preloaded (LD_PRELOAD) under the program.
   A pseudo-terminal has no DTR, RTS or CTS, and the kernel answers the modem-line ioctls that
   Mono's SerialPort sends on Open() with ENOTTY. On a terminal that does so, this answers them
   as a port with no line raised would: TIOCMGET gives 0 and the setting calls succeed. Every
   other call goes through as it is. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = real(fd, request, arg);
    if (result == -1 && errno == ENOTTY && isatty(fd) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}

/* Stand-in for a serial port's modem lines, loaded with LD_PRELOAD so that Mono's SerialPort opens a
   pseudo-terminal as COM0: where the kernel refuses TIOCMGET, TIOCMSET, TIOCMBIS or TIOCMBIC with ENOTTY,
   it answers as a serial port with no modem lines would; every other ioctl passes through unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    void *argument;
    int result;

    va_start(args, request);
    argument = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, argument);
    if (result == -1 && errno == ENOTTY) {
        if (request == TIOCMGET) {
            *(int *)argument = 0;
            return 0;
        }
        if (request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)
            return 0;
    }
    return result;
}

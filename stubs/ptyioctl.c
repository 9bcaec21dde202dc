/* Stand-in for a UART's modem-control lines on the pseudo-terminals of serial-lines.sh: Mono's SerialPort
   sets DTR/RTS when it opens a port, which a pty refuses ("Inappropriate ioctl for device"). Preloaded
   (LD_PRELOAD=ptyioctl.so), it lets TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC succeed where the device refuses them.
   Build: gcc -shared -fPIC -o ptyioctl.so ptyioctl.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, request, arg);
    if (r < 0 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET) *(int *)arg = TIOCM_DTR | TIOCM_RTS;
        return 0;
    }
    return r;
}

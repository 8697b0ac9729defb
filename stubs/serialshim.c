/* LD_PRELOAD shim that lets Mono's SerialPort open a pty (the stand-in 温湿くん of onshitukun.py):
   a pty refuses the modem-line ioctls (RTS/DTR) and cannot keep 7 data bits, so where those calls
   fail on a pty, they are reported as done. Everything else goes to the C library untouched.
   Build: gcc -shared -fPIC -o libserialshim.so stubs/serialshim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <stdlib.h>
#include <string.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

static int is_pty(int fd)
{
    char *name = ptsname(fd);
    char path[64];
    if (name) return 1;
    /* the slave side: its name is /dev/pts/N */
    return ttyname_r(fd, path, sizeof path) == 0 && strncmp(path, "/dev/pts/", 9) == 0;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int r;
    if (!real) real = dlsym(RTLD_NEXT, "ioctl");
    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    r = real(fd, request, arg);
    if (r < 0 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) && is_pty(fd)) {
        if (request == TIOCMGET) *(int *)arg = 0;
        return 0;
    }
    return r;
}

int tcsetattr(int fd, int actions, const struct termios *t)
{
    static int (*real)(int, int, const struct termios *);
    int r;
    if (!real) real = dlsym(RTLD_NEXT, "tcsetattr");
    r = real(fd, actions, t);
    if (r < 0 && is_pty(fd)) {
        struct termios eight = *t;
        eight.c_cflag = (eight.c_cflag & ~CSIZE) | CS8;
        real(fd, actions, &eight);
        return 0;
    }
    return r;
}

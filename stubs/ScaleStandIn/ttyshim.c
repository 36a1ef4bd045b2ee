/*
 * Stand-in for the modem-control lines of a real serial port (LD_PRELOAD library).
 *
 * A pseudo-terminal has no DTR/RTS/DSR/CTS/CD lines, so the TIOCM* ioctls fail on it with
 * "Inappropriate ioctl for device" and Mono's SerialPort.Open throws. This library wraps ioctl:
 * when one of those requests fails on a terminal, it keeps the output lines per file descriptor
 * and answers with them, with DSR, CTS and CD always on (the scale stand-in is always ready).
 * Every other call goes to the real ioctl unchanged.
 *
 * Built by stubs/ScaleStandIn/ScaleStandIn.vbproj into build/libttyshim.so. A program that opens
 * the stand-in's pty as a serial port runs as:
 *     LD_PRELOAD=/path/to/build/libttyshim.so MONO_IOMAP=all mono Program.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

#define MAX_FD 4096
static int output_lines[MAX_FD];

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...) = 0;
    va_list args;
    void *arg;
    int result, *bits;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    result = real_ioctl(fd, request, arg);
    if (result != -1 || (errno != ENOTTY && errno != EINVAL) || fd < 0 || fd >= MAX_FD || !isatty(fd))
        return result;

    bits = (int *)arg;
    switch (request) {
    case TIOCMGET:
        *bits = output_lines[fd] | TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
        return 0;
    case TIOCMSET:
        output_lines[fd] = *bits & (TIOCM_DTR | TIOCM_RTS);
        return 0;
    case TIOCMBIS:
        output_lines[fd] |= *bits & (TIOCM_DTR | TIOCM_RTS);
        return 0;
    case TIOCMBIC:
        output_lines[fd] &= ~*bits;
        return 0;
    }
    errno = ENOTTY;
    return -1;
}

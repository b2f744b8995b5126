/* Stand-in for a panel's USB serial link. A pseudo-terminal (socat) plays the link here, and Mono's
 * SerialPort fails on it where the real port works. Loaded with LD_PRELOAD, this mends the two calls
 * that differ, on pseudo-terminals alone, and leaves every other call as it was:
 * - a pseudo-terminal has no modem lines (DTR, RTS...), so SerialPort.Open fails with "Inappropriate
 *   ioctl for device": the modem-line ioctls (TIOCMGET, TIOCMSET, TIOCMBIS, TIOCMBIC) succeed, with
 *   no line set;
 * - SerialPort.ReadExisting with nothing waiting reads no bytes after a poll with no time limit,
 *   which waits for good where the real port returns at once: that poll, on a pseudo-terminal
 *   opened non-blocking as SerialPort opens it, returns at once. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int (*real_ioctl)(int, unsigned long, void *);
static int (*real_poll)(struct pollfd *, nfds_t, int);

static int is_pty(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) &&
           major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY && is_pty(fd) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        errno = 0;
        return 0;
    }
    return result;
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
    int waiting = -1;

    if (!real_poll)
        real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (nfds == 1 && fds[0].events == POLLIN && timeout < 0 && is_pty(fds[0].fd) &&
        (fcntl(fds[0].fd, F_GETFL) & O_NONBLOCK) && ioctl(fds[0].fd, FIONREAD, &waiting) == 0 && waiting == 0) {
        fds[0].revents = POLLIN;
        return 1;
    }
    return real_poll(fds, nfds, timeout);
}

int __poll_chk(struct pollfd *fds, nfds_t nfds, int timeout, size_t fdslen)
{
    (void)fdslen;
    return poll(fds, nfds, timeout);
}

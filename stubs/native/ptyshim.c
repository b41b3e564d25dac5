/* Stand-in for a real serial port's line control, written from this program's calls: an LD_PRELOAD
   shim so Mono's SerialPort can open a pseudo-terminal. On a pty slave the modem-line ioctls
   (DTR/RTS) and the custom-baud ioctls (TIOCGSERIAL/TIOCSSERIAL, used for 512000 baud) succeed
   and keep their values; every other call goes to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <string.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <linux/serial.h>

static int modem = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
static struct serial_struct ser = { .baud_base = 24000000, .custom_divisor = 1 };

static int is_pty(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long req, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list ap;
    void *arg;
    va_start(ap, req);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    if (is_pty(fd)) {
        switch (req) {
        case TIOCMGET: *(int *)arg = modem; return 0;
        case TIOCMSET: modem = *(int *)arg; return 0;
        case TIOCMBIS: modem |= *(int *)arg; return 0;
        case TIOCMBIC: modem &= ~*(int *)arg; return 0;
        case TIOCGSERIAL: memcpy(arg, &ser, sizeof ser); return 0;
        case TIOCSSERIAL: memcpy(&ser, arg, sizeof ser); return 0;
        }
    }
    return real(fd, req, arg);
}

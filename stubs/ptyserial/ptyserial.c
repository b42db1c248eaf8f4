/*
 * Stand-in for the modem lines of a serial port, for Bridavel's RS-232C monitor link (CCommRS232C,
 * System.IO.Ports.SerialPort) on a pseudo-terminal. Under Mono, SerialPort.Open sets RTS/DTR and
 * CtsHolding reads the lines with the TIOCM* ioctls, which a pty refuses (ENOTTY), so the port
 * cannot open on one end of a pty pair (e.g. made by socat) with the controller stand-in on the other.
 * Preloaded (LD_PRELOAD=libptyserial.so), it passes every ioctl on; only where a terminal refuses
 * TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC does it answer them itself: the set lines (DTR, RTS) are kept
 * per descriptor, and the peer's lines (CTS, DSR, CD) read as on, as with a null-modem cable whose
 * other end is always ready. Built with gcc by Bridavel.vbproj into libptyserial.so beside Bridavel.exe.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

#define MAX_FD 1024
static int set_lines[MAX_FD];

int ioctl(int fd, unsigned long request, ...)
{
	static int (*real_ioctl)(int, unsigned long, ...);
	va_list ap;
	void *arg;
	int rc, *lines;

	va_start(ap, request);
	arg = va_arg(ap, void *);
	va_end(ap);
	if (!real_ioctl)
		real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
	rc = real_ioctl(fd, request, arg);
	if (rc == 0 || errno != ENOTTY || fd < 0 || fd >= MAX_FD || !isatty(fd))
		return rc;
	lines = (int *)arg;
	switch (request) {
	case TIOCMGET:
		*lines = (set_lines[fd] & (TIOCM_DTR | TIOCM_RTS)) | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR;
		return 0;
	case TIOCMSET:
		set_lines[fd] = *lines;
		return 0;
	case TIOCMBIS:
		set_lines[fd] |= *lines;
		return 0;
	case TIOCMBIC:
		set_lines[fd] &= ~*lines;
		return 0;
	}
	errno = ENOTTY;
	return rc;
}

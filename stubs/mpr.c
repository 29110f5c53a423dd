/* Stand-in for Windows' mpr library: WNetCancelConnection2A("X:", ...) drops the drive that the
   net.exe stand-in mapped, the working folder's link "x:\", and returns 0 (2250, not connected,
   when there is none). Built by run.sh as libmpr.so. */
#include <ctype.h>
#include <unistd.h>

int WNetCancelConnection2A(const char *name, int flags, int force)
{
    char link[4] = { (char)tolower((unsigned char)name[0]), ':', '\\', 0 };
    (void)flags; (void)force;
    return unlink(link) == 0 ? 0 : 2250;
}

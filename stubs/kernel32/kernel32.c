/* Stand-in for the Windows kernel32.dll, which cannot be had on Linux.
 * Only GetEnvironmentVariableA, called by clsEnv.initialize, is provided: it looks the
 * variable up in the real process environment. The program's App.config maps kernel32.dll
 * to this library (libkernel32.so, built beside the exe by src/SiteUrlCheck.vbproj). */
#include <stdlib.h>
#include <string.h>

/* Copies the value and its NUL into buf and returns its length; returns the size needed
 * (with the NUL) when buf is too small, and 0 when the variable does not exist. */
int GetEnvironmentVariableA(const char *name, char *buf, int size)
{
    const char *value = getenv(name);
    int len;
    if (value == NULL)
        return 0;
    len = (int)strlen(value);
    if (buf == NULL || size <= len)
        return len + 1;
    memcpy(buf, value, len + 1);
    return len;
}

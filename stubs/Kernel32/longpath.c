/* Stand-in for kernel32's GetLongPathName, which Windows has and Mono does not: the program's
   own declaration (Global1.NativeMethods, "kernel32.dll") reaches it through the dllmap in
   AvaTaxforSage50.exe.config. Paths here have no short 8.3 forms, so it copies the path as given.
   Strings are UTF-16 (the declaration marshals them as LPWStr). As on Windows: returns the length
   copied, or the buffer size needed (with the terminator) when cchBuffer is too small. */
#include <stdint.h>

uint32_t GetLongPathName(const uint16_t *lpszShortPath, uint16_t *lpszLongPath, uint32_t cchBuffer)
{
    uint32_t n = 0, i;
    if (lpszShortPath == 0)
        return 0;
    while (lpszShortPath[n] != 0)
        n++;
    if (lpszLongPath == 0 || n + 1 > cchBuffer)
        return n + 1;
    for (i = 0; i <= n; i++)
        lpszLongPath[i] = lpszShortPath[i];
    return n;
}

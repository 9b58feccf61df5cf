/* Stand-in for kernel32.dll's GetShortPathNameW, preloaded into Mono (LD_PRELOAD): Mono's configuration
   maps kernel32 entries to the process itself, so the symbol is found here. Linux paths have no short
   form: the path comes back as it is. Mono hands the path over as single-byte text and reads the
   buffer back the same way. Returns the length copied, or the size needed when the buffer is too small. */
#include <string.h>

unsigned int GetShortPathNameW(const char *longPath, char *shortPath, unsigned int bufferSize)
{
    size_t n;
    if (longPath == NULL)
        return 0;
    n = strlen(longPath);
    if (shortPath == NULL || n + 1 > bufferSize)
        return (unsigned int)(n + 1);
    memcpy(shortPath, longPath, n + 1);
    return (unsigned int)n;
}

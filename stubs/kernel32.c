/* Stand-in for the two kernel32 calls the program declares, for Mono on Linux:
   built as libkernel32.so and found through LD_LIBRARY_PATH. */
#include <errno.h>
#include <stdint.h>
#include <string.h>
#include <sys/stat.h>
#include <time.h>

void Sleep(uint32_t milliseconds)
{
    struct timespec t = { milliseconds / 1000, (milliseconds % 1000) * 1000000L };
    while (nanosleep(&t, &t) != 0 && errno == EINTR)
        ; /* a signal, such as a child's exit, ends the wait early: sleep the rest */
}

/* Paths have no short form here: an existing path comes back with '\' turned into '/';
   one that does not exist gives 0, as the real call resolves only existing paths. */
int GetShortPathName(const char *longPath, char *shortPath, int size)
{
    struct stat st;
    char path[4096];
    int length = (int)strlen(longPath);
    if (length >= (int)sizeof path)
        return 0;
    for (int i = 0; i <= length; i++)
        path[i] = longPath[i] == '\\' ? '/' : longPath[i];
    if (stat(path, &st) != 0)
        return 0;
    if (length >= size)
        return length + 1;
    memcpy(shortPath, path, length + 1);
    return length;
}

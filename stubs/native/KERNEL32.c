/* Stand-in for Windows' KERNEL32, built as libKERNEL32.so: only the two entries that Module1
   declares, Sleep and GetTickCount, done with POSIX clocks. */
#include <errno.h>
#include <stdint.h>
#include <time.h>

void Sleep(uint32_t ms)
{
    struct timespec left = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&left, &left) == -1 && errno == EINTR)
        ;
}

/* Milliseconds from a monotonic clock, wrapping at 2^32 as Windows' count does. */
uint32_t GetTickCount(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (uint32_t)((uint64_t)now.tv_sec * 1000 + now.tv_nsec / 1000000);
}

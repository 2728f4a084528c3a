/* Stand-in for Windows' KERNEL32, built as libKERNEL32.so: only the two entries that Module1
   declares, Sleep and GetTickCount, done with POSIX clocks. */
#include <errno.h>
#include <stdint.h>
#include <stdlib.h>
#include <time.h>

void Sleep(uint32_t ms)
{
    struct timespec left = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&left, &left) == -1 && errno == EINTR)
        ;
}

/* Milliseconds from a monotonic clock, wrapping at 2^32 as Windows' count does. Where
   KERNEL32_TICKS_FROM is set, the count runs on from that value since the first call, as on a
   machine that has been up that long. */
uint32_t GetTickCount(void)
{
    static uint64_t first;
    const char *from = getenv("KERNEL32_TICKS_FROM");
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    uint64_t ms = (uint64_t)now.tv_sec * 1000 + now.tv_nsec / 1000000;
    if (!first)
        first = ms;
    return (uint32_t)(from ? strtoull(from, NULL, 10) + ms - first : ms);
}

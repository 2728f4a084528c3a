/* Stand-in for Windows' winmm, built as libwinmm.so. No sound device is driven: sndPlaySoundA
   plays nothing and answers nonzero when the named file can be read, zero otherwise. */
#include <unistd.h>

int sndPlaySoundA(const char *name, int flags)
{
    (void)flags;
    return name != 0 && access(name, R_OK) == 0;
}

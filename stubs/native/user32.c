/* Stand-in for Windows' user32, built as libuser32.so. No help viewer is run: WinHelpA answers
   nonzero when the help file can be read, zero otherwise. */
#include <unistd.h>

int WinHelpA(int hwnd, const char *file, int command, const char *data)
{
    (void)hwnd;
    (void)command;
    (void)data;
    return file != 0 && access(file, R_OK) == 0;
}

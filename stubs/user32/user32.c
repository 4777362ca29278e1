/* Stand-in for the window manager calls of user32.dll that Play Game makes to bring a running game
 * to the front: each one reports that it was called. */
#include <stdio.h>

static int report(const char *call, long hwnd)
{
    printf("user32 stand-in: %s(%ld)\n", call, hwnd);
    fflush(stdout);
    return 1;
}

int IsIconic(void *hwnd) { report("IsIconic", (long)hwnd); return 0; }
int ShowWindowAsync(void *hwnd, int cmd) { return report("ShowWindowAsync", (long)hwnd); }
int SetForegroundWindow(int hwnd) { return report("SetForegroundWindow", hwnd); }
int BringWindowToTop(int hwnd) { return report("BringWindowToTop", hwnd); }

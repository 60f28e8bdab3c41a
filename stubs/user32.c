/* Stand-in for Windows' user32.dll, which this machine does not have: only AnimateWindow, which
   WizardPanel calls. It animates nothing; like the real call, it returns after dwTime milliseconds. */
#include <time.h>

int AnimateWindow(int hWnd, int dwTime, int dwFlags)
{
    struct timespec t = { dwTime / 1000, (dwTime % 1000) * 1000000L };
    nanosleep(&t, 0);
    return 1;
}

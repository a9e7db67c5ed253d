/* STAND-IN for user32.dll's SendMessage, which Mono has not: built into libuser32.so beside the exe,
   where Mono looks for "user32.dll". It returns 0 and changes nothing: Mono's X11 windows have no
   WM_SETREDRAW, and EndControlUpdate's Invalidate repaints. */
#include <stdint.h>

intptr_t SendMessage(void *hWnd, int msg, intptr_t wParam, intptr_t lParam)
{
    return 0;
}

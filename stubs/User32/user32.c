/* Stand-in for the three user32.dll functions that 044 SecurityCOM's message pump calls (Windows only),
 * built as libuser32.so: off Windows the calling thread has no window message queue, so PeekMessage finds
 * no message and the other two have nothing to do. */
#include <string.h>

int PeekMessage(void *lpMsg, void *hWnd, unsigned int wMsgFilterMin, unsigned int wMsgFilterMax, unsigned int wRemoveMsg)
{
    return 0;
}

int TranslateMessage(const void *lpMsg)
{
    return 0;
}

long DispatchMessage(const void *lpMsg)
{
    return 0;
}

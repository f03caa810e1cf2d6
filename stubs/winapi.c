/* Stand-in for the Windows host's user32 and kernel32 calls of /kill, built as libuser32.so and
 * libkernel32.so. This host has no window lookup: FindWindowA finds no window and
 * GetWindowThreadProcessId no owner, PostMessageA does nothing and WaitForSingleObject returns at
 * once; /kill's own loop then ends the other copies. */
#include <stddef.h>

void *FindWindowA(const char *className, const char *windowName)
{
    (void)className; (void)windowName;
    return NULL;
}

int GetWindowThreadProcessId(void *hwnd, int *processId)
{
    (void)hwnd;
    *processId = 0;
    return 0;
}

int PostMessageA(void *hwnd, int msg, int wParam, int lParam)
{
    (void)hwnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}

long long WaitForSingleObject(void *handle, long long milliseconds)
{
    (void)handle; (void)milliseconds;
    return 0;
}

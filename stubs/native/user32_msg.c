/* Stand-in for the user32.dll functions with which a second start of BTPhone signals the running
 * copy (quameVik.CoreFoundation.Common.DoSendMessage, part 004's C# half). Under Mono there is no
 * Win32 window manager: no window is found by its title, and a message is not handled. */
#include <stdint.h>

/* No window of that title: NULL. */
void *FindWindowW(const uint16_t *lpClassName, const uint16_t *lpWindowName)
{
    (void)lpClassName; (void)lpWindowName;
    return 0;
}

/* The message is not handled: 0. */
intptr_t SendMessageW(void *hWnd, uint32_t msg, uintptr_t wParam, intptr_t lParam)
{
    (void)hWnd; (void)msg; (void)wParam; (void)lParam;
    return 0;
}

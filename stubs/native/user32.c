/* Stand-in for the user32.dll functions that the skinned form of the tb kit (quameVik.Kit,
 * tbBaseGuiForm) calls. Under Mono there is no Win32 window manager: a window has no system menu,
 * style changes are not applied, and the popup menu is dismissed at once (command 0). */
#include <stdint.h>

typedef struct { int32_t x, y; } POINT;

/* No system menu: NULL. */
void *GetSystemMenu(void *hWnd, int bRevert)
{
    (void)hWnd; (void)bRevert;
    return 0;
}

/* The cursor position is not known here: (0,0). Succeeds. */
int GetCursorPos(POINT *lpPoint)
{
    if (lpPoint) { lpPoint->x = 0; lpPoint->y = 0; }
    return 1;
}

/* The menu is dismissed: no command chosen (0). */
int TrackPopupMenu(void *hMenu, uint32_t uFlags, int x, int y, int nReserved, void *hWnd, void *prcRect)
{
    (void)hMenu; (void)uFlags; (void)x; (void)y; (void)nReserved; (void)hWnd; (void)prcRect;
    return 0;
}

/* The message is not handled: 0. */
int SendMessageA(void *hWnd, int wMsg, int wParam, int lParam)
{
    (void)hWnd; (void)wMsg; (void)wParam; (void)lParam;
    return 0;
}

/* No window styles are kept: 0. */
int GetWindowLongA(void *hWnd, int nIndex)
{
    (void)hWnd; (void)nIndex;
    return 0;
}

/* The new value is not applied; the previous value is 0. */
intptr_t SetWindowLongA(void *hWnd, int nIndex, int dwNewLong)
{
    (void)hWnd; (void)nIndex; (void)dwNewLong;
    return 0;
}

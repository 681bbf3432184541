/* Stand-in for the user32.dll functions that the sk form kit of the BTPhone assembly (parts 006
 * and 007) calls: the notices' ShowWindow and layered-window painting, the borderless form's
 * ReleaseCapture, and the caret calls of skControl. Under Mono there is no Win32 window manager:
 * the form shows itself, a layered window keeps Mono's own painting, and there is no caret. Each
 * call succeeds and does nothing. */
#include <stdint.h>

typedef struct { int32_t x, y; } SK_POINT;
typedef struct { int32_t cx, cy; } SK_SIZE;

int ShowWindow(void *hWnd, int nCmdShow) { (void)hWnd; (void)nCmdShow; return 1; }

/* A screen device context that is never drawn on: a non-zero token. */
void *GetDC(void *hWnd) { (void)hWnd; return (void *)1; }

int ReleaseDC(void *hWnd, void *hDC) { (void)hWnd; (void)hDC; return 1; }

int UpdateLayeredWindow(void *hwnd, void *hdcDst, SK_POINT *pptDst, SK_SIZE *psize, void *hdcSrc,
                        SK_POINT *pptSrc, int crKey, void *pblend, int dwFlags)
{
    (void)hwnd; (void)hdcDst; (void)pptDst; (void)psize; (void)hdcSrc; (void)pptSrc; (void)crKey;
    (void)pblend; (void)dwFlags;
    return 1;
}

int ReleaseCapture(void) { return 1; }

int ShowCaret(void *hWnd) { (void)hWnd; return 1; }

int HideCaret(void *hWnd) { (void)hWnd; return 1; }

int SetCaretPos(int x, int y) { (void)x; (void)y; return 1; }

int DestroyCaret(void) { return 1; }

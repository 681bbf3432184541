/* Stand-in for the gdi32.dll functions of the layered-window painting in the BTPhone assembly
 * (PerPixelAlphaBlend): memory device contexts and the objects selected into them. Nothing is
 * drawn; each call succeeds. */

/* A memory device context: a non-zero token. */
void *CreateCompatibleDC(void *hDC) { (void)hDC; return (void *)1; }

int DeleteDC(void *hdc) { (void)hdc; return 1; }

/* The object selected before: none. */
void *SelectObject(void *hDC, void *hObject) { (void)hDC; (void)hObject; return 0; }

int DeleteObject(void *hObject) { (void)hObject; return 1; }

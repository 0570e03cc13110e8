/* Stand-in for gdi32.dll's GetPixel and DeleteObject (VoiceMacro's NativeMethods) over the X display:
 * a device context is the X window GetWindowDC gave (the root window for the screen) and the pixel is
 * read with XGetImage. The gamma-ramp functions are in gamma.c. */
#include "win32stub.h"
#include <X11/Xutil.h>

static uint32_t component(unsigned long p, unsigned long mask) /* scaled to 0..255 */
{
    if (!mask) return 0;
    int shift = __builtin_ctzl(mask), bits = __builtin_popcountl(mask);
    return (uint32_t)(((p & mask) >> shift) * 255 / ((1UL << bits) - 1));
}

EXPORT uint32_t GetPixel(HANDLE dc, int x, int y)
{
    Display *d = xbegin();
    XWindowAttributes wa;
    uint32_t c = 0xFFFFFFFF; /* CLR_INVALID: outside the area or unreadable */
    if (!d) return c;
    Window w = (Window)(uintptr_t)dc;
    if (w && XGetWindowAttributes(d, w, &wa) && x >= 0 && y >= 0 && x < wa.width && y < wa.height) {
        XImage *im = XGetImage(d, w, x, y, 1, 1, AllPlanes, ZPixmap);
        if (im) {
            unsigned long p = XGetPixel(im, 0, 0);
            c = component(p, wa.visual->red_mask) | component(p, wa.visual->green_mask) << 8 |
                component(p, wa.visual->blue_mask) << 16; /* COLORREF 0x00BBGGRR */
            XDestroyImage(im);
        }
    }
    return xend() ? c : 0xFFFFFFFF;
}

/* No GDI objects are made here (GetIconInfo fails), so there is none to delete. */
EXPORT WINBOOL DeleteObject(HANDLE obj) { return obj != NULL; }

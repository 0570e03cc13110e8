/* Stand-in for dwmapi.dll's DwmGetWindowAttribute (VoiceMacro's NativeMethods.GetWindowRectX) over
 * the X display: without a window manager's invisible borders the visible frame
 * (DWMWA_EXTENDED_FRAME_BOUNDS) is the window rectangle itself. */
#include "win32stub.h"
#include <string.h>

typedef struct { int32_t left, top, right, bottom; } RECT;
WINBOOL GetWindowRect(HWND h, RECT *r);

EXPORT int32_t DwmGetWindowAttribute(HWND h, uint32_t attr, void *value, uint32_t size)
{
    RECT r;
    if (attr != 9 || size < sizeof r) return (int32_t)0x80070057; /* E_INVALIDARG */
    if (!GetWindowRect(h, &r)) return (int32_t)0x80004005;         /* E_FAIL */
    memcpy(value, &r, sizeof r);
    return 0;                                                       /* S_OK */
}

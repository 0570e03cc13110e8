/* Stand-in for the Windows host under the user32/kernel32/gdi32/dwmapi/winmm functions: the shared
 * X display connection (one lock, X errors trapped), window-message posting in the form Mono's X11
 * driver turns into a posted window message, the US keyboard table (virtual key, scan code, X
 * keysym) and UTF-8/UTF-16 text conversion. */
#include "win32stub.h"
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <X11/keysym.h>
#include <X11/XF86keysym.h>

static pthread_mutex_t lock;
static pthread_once_t lock_once = PTHREAD_ONCE_INIT;
static Display *dpy;
static int depth, xerr;
static int (*prev_handler)(Display *, XErrorEvent *);

static void lock_init(void)
{
    pthread_mutexattr_t a;
    pthread_mutexattr_init(&a);
    pthread_mutexattr_settype(&a, PTHREAD_MUTEX_RECURSIVE);
    pthread_mutex_init(&lock, &a);
}

static int trap(Display *d, XErrorEvent *e)
{
    if (d == dpy) { xerr = 1; return 0; }
    return prev_handler ? prev_handler(d, e) : 0;
}

Display *xbegin(void)
{
    pthread_once(&lock_once, lock_init);
    pthread_mutex_lock(&lock);
    if (!dpy) dpy = XOpenDisplay(NULL);
    if (!dpy) { pthread_mutex_unlock(&lock); return NULL; }
    if (depth++ == 0) {
        XSync(dpy, False);
        xerr = 0;
        prev_handler = XSetErrorHandler(trap);
    }
    return dpy;
}

int xend(void)
{
    int ok = 1;
    if (--depth == 0) {
        XSync(dpy, False);
        while (XPending(dpy)) {
            XEvent e;
            XNextEvent(dpy, &e);
            if (e.type == KeyPress) xhotkey_event(dpy, &e.xkey);
            else if (e.type == MappingNotify) XRefreshKeyboardMapping(&e.xmapping);
        }
        XSetErrorHandler(prev_handler);
        ok = !xerr;
    }
    pthread_mutex_unlock(&lock);
    return ok;
}

int xalive(Display *d, Window w)
{
    XWindowAttributes wa;
    int before = xerr, ok = XGetWindowAttributes(d, w, &wa);
    xerr = before; /* a window that is gone is an answer here, not a failure */
    return ok;
}

Window xid(HWND h) { return (Window)(uint32_t)(uintptr_t)h; }

Atom xatom(Display *d, const char *name) { return XInternAtom(d, name, False); }

Window xtoplevel(Display *d, Window w)
{
    Window root = DefaultRootWindow(d), parent, r, *kids;
    unsigned int n;
    while (w && w != root) {
        if (!XQueryTree(d, w, &r, &parent, &kids, &n)) return 0;
        if (kids) XFree(kids);
        if (parent == root) return w;
        w = parent;
    }
    return 0;
}

void xpost(Display *d, Window hwnd, uint32_t msg, uintptr_t wparam, uintptr_t lparam)
{
    XEvent e;
    memset(&e, 0, sizeof e);
    e.xclient.type = ClientMessage;
    e.xclient.window = hwnd;
    e.xclient.message_type = xatom(d, "_SWF_PostMessageAtom");
    e.xclient.format = 32;
    e.xclient.data.l[0] = (long)hwnd;
    e.xclient.data.l[1] = (long)msg;
    e.xclient.data.l[2] = (long)wparam;
    e.xclient.data.l[3] = (long)lparam;
    XSendEvent(d, hwnd, False, NoEventMask, &e);
    XFlush(d);
}

/* US layout: virtual key, set-1 scan code (0 = none), extended flag, keysym. */
static const struct { unsigned char vk, scan, ext; KeySym sym; } keys[] = {
    {0x08, 0x0E, 0, XK_BackSpace}, {0x09, 0x0F, 0, XK_Tab}, {0x0C, 0x4C, 0, XK_Clear},
    {0x0D, 0x1C, 0, XK_Return}, {0x0D, 0x1C, 1, XK_KP_Enter}, {0x10, 0x2A, 0, XK_Shift_L},
    {0x11, 0x1D, 0, XK_Control_L}, {0x11, 0x1D, 1, XK_Control_R}, {0x12, 0x38, 0, XK_Alt_L},
    {0x12, 0x38, 1, XK_Alt_R}, {0x13, 0x45, 0, XK_Pause}, {0x14, 0x3A, 0, XK_Caps_Lock},
    {0x1B, 0x01, 0, XK_Escape}, {0x20, 0x39, 0, XK_space}, {0x21, 0x49, 1, XK_Prior},
    {0x22, 0x51, 1, XK_Next}, {0x23, 0x4F, 1, XK_End}, {0x24, 0x47, 1, XK_Home},
    {0x25, 0x4B, 1, XK_Left}, {0x26, 0x48, 1, XK_Up}, {0x27, 0x4D, 1, XK_Right},
    {0x28, 0x50, 1, XK_Down}, {0x29, 0, 0, XK_Select}, {0x2A, 0, 0, XK_Print},
    {0x2B, 0, 0, XK_Execute}, {0x2C, 0x37, 1, XK_Print}, {0x2D, 0x52, 1, XK_Insert},
    {0x2E, 0x53, 1, XK_Delete}, {0x2F, 0, 0, XK_Help},
    {0x30, 0x0B, 0, XK_0}, {0x31, 0x02, 0, XK_1}, {0x32, 0x03, 0, XK_2}, {0x33, 0x04, 0, XK_3},
    {0x34, 0x05, 0, XK_4}, {0x35, 0x06, 0, XK_5}, {0x36, 0x07, 0, XK_6}, {0x37, 0x08, 0, XK_7},
    {0x38, 0x09, 0, XK_8}, {0x39, 0x0A, 0, XK_9},
    {0x41, 0x1E, 0, XK_a}, {0x42, 0x30, 0, XK_b}, {0x43, 0x2E, 0, XK_c}, {0x44, 0x20, 0, XK_d},
    {0x45, 0x12, 0, XK_e}, {0x46, 0x21, 0, XK_f}, {0x47, 0x22, 0, XK_g}, {0x48, 0x23, 0, XK_h},
    {0x49, 0x17, 0, XK_i}, {0x4A, 0x24, 0, XK_j}, {0x4B, 0x25, 0, XK_k}, {0x4C, 0x26, 0, XK_l},
    {0x4D, 0x32, 0, XK_m}, {0x4E, 0x31, 0, XK_n}, {0x4F, 0x18, 0, XK_o}, {0x50, 0x19, 0, XK_p},
    {0x51, 0x10, 0, XK_q}, {0x52, 0x13, 0, XK_r}, {0x53, 0x1F, 0, XK_s}, {0x54, 0x14, 0, XK_t},
    {0x55, 0x16, 0, XK_u}, {0x56, 0x2F, 0, XK_v}, {0x57, 0x11, 0, XK_w}, {0x58, 0x2D, 0, XK_x},
    {0x59, 0x15, 0, XK_y}, {0x5A, 0x2C, 0, XK_z},
    {0x5B, 0x5B, 1, XK_Super_L}, {0x5C, 0x5C, 1, XK_Super_R}, {0x5D, 0x5D, 1, XK_Menu},
    {0x5F, 0x5F, 1, XF86XK_Sleep},
    {0x60, 0x52, 0, XK_KP_0}, {0x61, 0x4F, 0, XK_KP_1}, {0x62, 0x50, 0, XK_KP_2},
    {0x63, 0x51, 0, XK_KP_3}, {0x64, 0x4B, 0, XK_KP_4}, {0x65, 0x4C, 0, XK_KP_5},
    {0x66, 0x4D, 0, XK_KP_6}, {0x67, 0x47, 0, XK_KP_7}, {0x68, 0x48, 0, XK_KP_8},
    {0x69, 0x49, 0, XK_KP_9}, {0x6A, 0x37, 0, XK_KP_Multiply}, {0x6B, 0x4E, 0, XK_KP_Add},
    {0x6C, 0, 0, XK_KP_Separator}, {0x6D, 0x4A, 0, XK_KP_Subtract}, {0x6E, 0x53, 0, XK_KP_Decimal},
    {0x6F, 0x35, 1, XK_KP_Divide},
    {0x70, 0x3B, 0, XK_F1}, {0x71, 0x3C, 0, XK_F2}, {0x72, 0x3D, 0, XK_F3}, {0x73, 0x3E, 0, XK_F4},
    {0x74, 0x3F, 0, XK_F5}, {0x75, 0x40, 0, XK_F6}, {0x76, 0x41, 0, XK_F7}, {0x77, 0x42, 0, XK_F8},
    {0x78, 0x43, 0, XK_F9}, {0x79, 0x44, 0, XK_F10}, {0x7A, 0x57, 0, XK_F11}, {0x7B, 0x58, 0, XK_F12},
    {0x7C, 0x64, 0, XK_F13}, {0x7D, 0x65, 0, XK_F14}, {0x7E, 0x66, 0, XK_F15}, {0x7F, 0x67, 0, XK_F16},
    {0x80, 0x68, 0, XK_F17}, {0x81, 0x69, 0, XK_F18}, {0x82, 0x6A, 0, XK_F19}, {0x83, 0x6B, 0, XK_F20},
    {0x84, 0x6C, 0, XK_F21}, {0x85, 0x6D, 0, XK_F22}, {0x86, 0x6E, 0, XK_F23}, {0x87, 0x76, 0, XK_F24},
    {0x90, 0x45, 1, XK_Num_Lock}, {0x91, 0x46, 0, XK_Scroll_Lock},
    {0xA0, 0x2A, 0, XK_Shift_L}, {0xA1, 0x36, 0, XK_Shift_R}, {0xA2, 0x1D, 0, XK_Control_L},
    {0xA3, 0x1D, 1, XK_Control_R}, {0xA4, 0x38, 0, XK_Alt_L}, {0xA5, 0x38, 1, XK_Alt_R},
    {0xA6, 0x6A, 1, XF86XK_Back}, {0xA7, 0x69, 1, XF86XK_Forward}, {0xA8, 0x67, 1, XF86XK_Refresh},
    {0xA9, 0x68, 1, XF86XK_Stop}, {0xAA, 0x65, 1, XF86XK_Search}, {0xAB, 0x66, 1, XF86XK_Favorites},
    {0xAC, 0x32, 1, XF86XK_HomePage}, {0xAD, 0x20, 1, XF86XK_AudioMute},
    {0xAE, 0x2E, 1, XF86XK_AudioLowerVolume}, {0xAF, 0x30, 1, XF86XK_AudioRaiseVolume},
    {0xB0, 0x19, 1, XF86XK_AudioNext}, {0xB1, 0x10, 1, XF86XK_AudioPrev},
    {0xB2, 0x24, 1, XF86XK_AudioStop}, {0xB3, 0x22, 1, XF86XK_AudioPlay}, {0xB4, 0x6C, 1, XF86XK_Mail},
    {0xB5, 0x6D, 1, XF86XK_AudioMedia}, {0xB6, 0x6B, 1, XF86XK_MyComputer},
    {0xB7, 0x21, 1, XF86XK_Calculator},
    {0xBA, 0x27, 0, XK_semicolon}, {0xBB, 0x0D, 0, XK_equal}, {0xBC, 0x33, 0, XK_comma},
    {0xBD, 0x0C, 0, XK_minus}, {0xBE, 0x34, 0, XK_period}, {0xBF, 0x35, 0, XK_slash},
    {0xC0, 0x29, 0, XK_grave}, {0xDB, 0x1A, 0, XK_bracketleft}, {0xDC, 0x2B, 0, XK_backslash},
    {0xDD, 0x1B, 0, XK_bracketright}, {0xDE, 0x28, 0, XK_apostrophe}, {0xE2, 0x56, 0, XK_less},
    {0xFA, 0, 0, XF86XK_AudioPlay},
};
#define NKEYS (int)(sizeof keys / sizeof keys[0])

KeySym vk_keysym(int vk, int extended)
{
    KeySym any = NoSymbol;
    for (int i = 0; i < NKEYS; i++)
        if (keys[i].vk == vk) {
            if (keys[i].ext == !!extended) return keys[i].sym;
            if (any == NoSymbol) any = keys[i].sym;
        }
    return any;
}

int vk_scan(int vk)
{
    for (int i = 0; i < NKEYS; i++)
        if (keys[i].vk == vk) return keys[i].scan;
    return 0;
}

int scan_vk(int scan, int extended)
{
    for (int i = 0; i < NKEYS; i++)
        if (scan && keys[i].scan == scan && keys[i].ext == !!extended) return keys[i].vk;
    return 0;
}

int utf8_to_utf16(const char *s, WCHAR *out, int max)
{
    const unsigned char *p = (const unsigned char *)s;
    int n = 0;
    if (max <= 0) return 0;
    while (*p) {
        uint32_t c = *p++;
        int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        if (more) c &= 0x3F >> more;
        while (more-- && (*p & 0xC0) == 0x80) c = (c << 6) | (*p++ & 0x3F);
        if (c >= 0x10000) {
            if (n + 2 > max - 1) break;
            c -= 0x10000;
            out[n++] = 0xD800 | (c >> 10);
            out[n++] = 0xDC00 | (c & 0x3FF);
        } else {
            if (n + 1 > max - 1) break;
            out[n++] = (WCHAR)c;
        }
    }
    out[n] = 0;
    return n;
}

char *utf16_to_utf8(const WCHAR *s)
{
    size_t len = 0, n = 0;
    char *out;
    if (!s) return NULL;
    while (s[len]) len++;
    out = malloc(len * 3 + 1);
    for (size_t i = 0; i < len; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < len && s[i + 1] >= 0xDC00 && s[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        if (c < 0x80) out[n++] = (char)c;
        else if (c < 0x800) { out[n++] = 0xC0 | (c >> 6); out[n++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) {
            out[n++] = 0xE0 | (c >> 12); out[n++] = 0x80 | ((c >> 6) & 0x3F);
            out[n++] = 0x80 | (c & 0x3F);
        } else {
            out[n++] = 0xF0 | (c >> 18); out[n++] = 0x80 | ((c >> 12) & 0x3F);
            out[n++] = 0x80 | ((c >> 6) & 0x3F); out[n++] = 0x80 | (c & 0x3F);
        }
    }
    out[n] = 0;
    return out;
}

/* Stand-in for user32.dll (the functions VoiceMacro declares: its NativeMethods class, the GetCapture
 * Declare and AddKeyboard's GetAsyncKeyState) over the X display. A window handle is an X window id;
 * the windows are the display's top-level windows (children of the root, no window manager), and a
 * handle inside one (such as Mono's Control.Handle) stands for it. Input goes through XTest, key state
 * comes from XQueryKeymap, hot keys are X key grabs answered with WM_HOTKEY, the keyboard layout is
 * the US table of x11.c. Style bits are kept in a table per window. */
#include <X11/Xlibint.h>
#include <X11/extensions/XResproto.h>
#include <X11/extensions/saverproto.h>
#include "win32stub.h"
#include <pthread.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>
#include <X11/keysym.h>
#include <X11/XKBlib.h>
#include <X11/extensions/XTest.h>

#define WS_VISIBLE 0x10000000L
#define WS_MINIMIZE 0x20000000L
#define WS_MAXIMIZE 0x01000000L
#define WS_EX_TOPMOST 0x8L
#define WS_EX_LAYERED 0x80000L

typedef struct { int32_t left, top, right, bottom; } RECT;
typedef WINBOOL (*ENUMPROC)(HWND, intptr_t);

/* ---- per-window state: style bits, topmost, geometry before maximising ---- */
static struct winstate { Window w; long style, exstyle; int max, x, y, wd, ht; } *states;
static int nstates;

static struct winstate *state(Window w)
{
    for (int i = 0; i < nstates; i++)
        if (states[i].w == w) return &states[i];
    states = realloc(states, (nstates + 1) * sizeof *states);
    memset(&states[nstates], 0, sizeof *states);
    states[nstates].w = w;
    states[nstates].style = 0x00CF0000L; /* WS_OVERLAPPEDWINDOW */
    return &states[nstates++];
}

static Window top(Display *d, HWND h) { return xtoplevel(d, xid(h)); }

static int iconic(Display *d, Window w)
{
    Atom a = xatom(d, "WM_STATE"), type;
    int fmt, r = 0;
    unsigned long n, after;
    unsigned char *p = NULL;
    if (XGetWindowProperty(d, w, a, 0, 1, False, a, &type, &fmt, &n, &after, &p) == Success && p) {
        r = n && ((long *)p)[0] == IconicState;
        XFree(p);
    }
    return r;
}

static int viewable(Display *d, Window w)
{
    XWindowAttributes wa;
    return XGetWindowAttributes(d, w, &wa) && wa.map_state == IsViewable;
}

static int geometry(Display *d, Window w, RECT *r)
{
    XWindowAttributes wa;
    Window child;
    int x, y;
    if (!w || !XGetWindowAttributes(d, w, &wa)) return 0;
    XTranslateCoordinates(d, w, wa.root, 0, 0, &x, &y, &child);
    r->left = x - wa.border_width;
    r->top = y - wa.border_width;
    r->right = x + wa.width + wa.border_width;
    r->bottom = y + wa.height + wa.border_width;
    return 1;
}

static char *title(Display *d, Window w) /* malloc'ed UTF-8, NULL if none */
{
    Atom type;
    int fmt, n = 0;
    unsigned long len, after;
    unsigned char *p = NULL;
    char *s = NULL, **list;
    XTextProperty tp;
    if (XGetWindowProperty(d, w, xatom(d, "_NET_WM_NAME"), 0, 4096, False, xatom(d, "UTF8_STRING"),
                           &type, &fmt, &len, &after, &p) == Success && p) {
        if (fmt == 8 && len) s = strdup((char *)p);
        XFree(p);
    }
    if (!s && XGetWMName(d, w, &tp)) {
        if (Xutf8TextPropertyToTextList(d, &tp, &list, &n) >= Success && n > 0) {
            s = strdup(list[0]);
            XFreeStringList(list);
        }
        XFree(tp.value);
    }
    return s;
}

static int toplevels(Display *d, Window **out) /* top-level windows, front (top of stack) first */
{
    Window r, p, *kids = NULL;
    unsigned int n = 0;
    if (!XQueryTree(d, DefaultRootWindow(d), &r, &p, &kids, &n)) n = 0;
    *out = malloc((n + 1) * sizeof(Window));
    for (unsigned int i = 0; i < n; i++) (*out)[i] = kids[n - 1 - i];
    if (kids) XFree(kids);
    return (int)n;
}

static void raise_window(Display *d, Window w) /* raise, keeping topmost windows above */
{
    XRaiseWindow(d, w);
    for (int i = 0; i < nstates; i++)
        if ((states[i].exstyle & WS_EX_TOPMOST) && states[i].w != w) {
            if (xalive(d, states[i].w)) XRaiseWindow(d, states[i].w);
            else states[i].exstyle &= ~WS_EX_TOPMOST;
        }
}

static void activate(Display *d, Window w)
{
    raise_window(d, w);
    XSetInputFocus(d, w, RevertToPointerRoot, CurrentTime);
}

static uint32_t pid_of(Display *dpy, Window w)
{
    Atom type;
    int fmt, op, ev, er;
    unsigned long n, after;
    unsigned char *p = NULL;
    uint32_t pid = 0;
    if (XGetWindowProperty(dpy, w, xatom(dpy, "_NET_WM_PID"), 0, 1, False, XA_CARDINAL, &type, &fmt,
                           &n, &after, &p) == Success && p) {
        if (n) pid = (uint32_t)((long *)p)[0];
        XFree(p);
    }
    if (pid || !XQueryExtension(dpy, "X-Resource", &op, &ev, &er)) return pid;
    /* X-Resource 1.2 QueryClientIds: the local process id of the client owning the window */
    xXResQueryClientIdsReq *req;
    xXResQueryClientIdsReply rep;
    xXResClientIdSpec spec = { (CARD32)w, X_XResLocalClientPIDMask };
    LockDisplay(dpy);
    GetReq(XResQueryClientIds, req);
    req->reqType = op;
    req->XResReqType = X_XResQueryClientIds;
    req->numSpecs = 1;
    req->length += sz_xXResClientIdSpec / 4;
    Data(dpy, (char *)&spec, sz_xXResClientIdSpec);
    if (_XReply(dpy, (xReply *)&rep, 0, xFalse)) {
        CARD32 *buf = malloc(rep.length * 4 + 4), *q = buf, *end = buf + rep.length;
        _XRead(dpy, (char *)buf, rep.length * 4);
        for (CARD32 i = 0; i < rep.numIds && q + 3 <= end; i++, q += 3 + q[2] / 4) /* value length in bytes */
            if ((q[1] & X_XResLocalClientPIDMask) && q[2] == 4 && q + 4 <= end) pid = q[3];
        free(buf);
    }
    UnlockDisplay(dpy);
    SyncHandle();
    return pid;
}

/* ---- windows ---- */
EXPORT HWND GetForegroundWindow(void)
{
    Display *d = xbegin();
    Window f = 0, r;
    int rev, x, y;
    unsigned int m;
    if (!d) return NULL;
    XGetInputFocus(d, &f, &rev);
    if (f == None || f == PointerRoot || f == DefaultRootWindow(d)) { /* focus follows the pointer */
        f = 0;
        XQueryPointer(d, DefaultRootWindow(d), &r, &f, &x, &y, &x, &y, &m);
    }
    f = f ? xtoplevel(d, f) : 0;
    xend();
    return (HWND)(uintptr_t)f;
}

EXPORT WINBOOL SetForegroundWindow(HWND h)
{
    Display *d = xbegin();
    WINBOOL ok = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (w && viewable(d, w)) { activate(d, w); ok = 1; }
    return xend() && ok;
}

EXPORT WINBOOL IsWindowVisible(HWND h)
{
    Display *d = xbegin();
    WINBOOL r = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (w) r = viewable(d, w) || iconic(d, w);
    xend();
    return r;
}

EXPORT WINBOOL ShowWindow(HWND h, int cmd)
{
    Display *d = xbegin();
    WINBOOL was = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (!w) { xend(); return 0; }
    struct winstate *s = state(w);
    Atom wms = xatom(d, "WM_STATE");
    long iconic_state[2] = { IconicState, None };
    was = viewable(d, w) || iconic(d, w);
    switch (cmd) {
    case 0: /* SW_HIDE */
        XDeleteProperty(d, w, wms);
        XUnmapWindow(d, w);
        break;
    case 2: case 6: case 7: case 11: /* minimise: unmapped, WM_STATE iconic */
        XChangeProperty(d, w, wms, wms, 32, PropModeReplace, (unsigned char *)iconic_state, 2);
        XUnmapWindow(d, w);
        break;
    case 3: /* SW_MAXIMIZE: the whole screen, geometry kept for restoring */
        XDeleteProperty(d, w, wms);
        XMapWindow(d, w);
        if (!s->max) {
            RECT r;
            geometry(d, w, &r);
            s->x = r.left; s->y = r.top; s->wd = r.right - r.left; s->ht = r.bottom - r.top;
            s->max = 1;
        }
        XMoveResizeWindow(d, w, 0, 0, DisplayWidth(d, DefaultScreen(d)), DisplayHeight(d, DefaultScreen(d)));
        activate(d, w);
        break;
    default: /* 1 SW_SHOWNORMAL, 9 SW_RESTORE restore a maximised size; 4/5/8/10 only show */
        XDeleteProperty(d, w, wms);
        XMapWindow(d, w);
        if ((cmd == 1 || cmd == 9) && s->max) {
            XMoveResizeWindow(d, w, s->x, s->y, s->wd, s->ht);
            s->max = 0;
        }
        if (cmd == 1 || cmd == 5 || cmd == 9 || cmd == 10) activate(d, w);
    }
    xend();
    return was;
}

EXPORT WINBOOL GetWindowRect(HWND h, RECT *r)
{
    Display *d = xbegin();
    int ok;
    if (!d) return 0;
    ok = geometry(d, top(d, h), r);
    return xend() && ok;
}

EXPORT WINBOOL MoveWindow(HWND h, int x, int y, int wd, int ht, WINBOOL repaint)
{
    Display *d = xbegin();
    XWindowAttributes wa;
    (void)repaint;
    if (!d) return 0;
    Window w = top(d, h);
    if (!w || !XGetWindowAttributes(d, w, &wa)) { xend(); return 0; }
    wd -= 2 * wa.border_width;
    ht -= 2 * wa.border_width;
    XMoveResizeWindow(d, w, x, y, wd > 0 ? wd : 1, ht > 0 ? ht : 1);
    state(w)->max = 0;
    return xend();
}

EXPORT WINBOOL SetWindowPos(HWND h, HWND after, int x, int y, int cx, int cy, unsigned int flags)
{
    Display *d = xbegin();
    XWindowChanges ch;
    unsigned int mask = 0;
    int a = (int)(intptr_t)after;
    if (!d) return 0;
    Window w = top(d, h);
    if (!w) { xend(); return 0; }
    struct winstate *s = state(w);
    if (!(flags & 0x2)) { ch.x = x; ch.y = y; mask |= CWX | CWY; }                 /* SWP_NOMOVE */
    if (!(flags & 0x1)) { ch.width = cx > 0 ? cx : 1; ch.height = cy > 0 ? cy : 1; mask |= CWWidth | CWHeight; }
    if (mask) XConfigureWindow(d, w, mask, &ch);
    if (!(flags & 0x4)) {                                                           /* SWP_NOZORDER */
        if (a == -1) { s->exstyle |= WS_EX_TOPMOST; XRaiseWindow(d, w); }          /* HWND_TOPMOST */
        else if (a == -2) s->exstyle &= ~WS_EX_TOPMOST;                             /* HWND_NOTOPMOST */
        else if (a == 0) raise_window(d, w);                                        /* HWND_TOP */
        else if (a == 1) XLowerWindow(d, w);                                        /* HWND_BOTTOM */
        else if ((ch.sibling = top(d, after))) {
            ch.stack_mode = Below;
            XConfigureWindow(d, w, CWSibling | CWStackMode, &ch);
        }
    }
    if (flags & 0x40) XMapWindow(d, w);                                             /* SWP_SHOWWINDOW */
    if (flags & 0x80) XUnmapWindow(d, w);                                           /* SWP_HIDEWINDOW */
    return xend();
}

static intptr_t set_long(HWND h, int index, intptr_t v)
{
    Display *d = xbegin();
    intptr_t old = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (w && (index == -16 || index == -20)) {
        struct winstate *s = state(w);
        long *p = index == -16 ? &s->style : &s->exstyle;
        old = *p;
        *p = (long)v;
    }
    xend();
    return old;
}

EXPORT int32_t GetWindowLong(HWND h, int index)
{
    Display *d = xbegin();
    long v = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (w && index == -20) v = state(w)->exstyle;                  /* GWL_EXSTYLE */
    if (w && index == -16) {                                       /* GWL_STYLE, live show state */
        struct winstate *s = state(w);
        v = s->style & ~(WS_VISIBLE | WS_MINIMIZE | WS_MAXIMIZE);
        if (iconic(d, w)) v |= WS_VISIBLE | WS_MINIMIZE;
        else if (viewable(d, w)) v |= WS_VISIBLE | (s->max ? WS_MAXIMIZE : 0);
    }
    xend();
    return (int32_t)v;
}
ALIAS(GetWindowLongW, GetWindowLong);

EXPORT int32_t SetWindowLong(HWND h, int index, int32_t v) { return (int32_t)set_long(h, index, v); }
ALIAS(SetWindowLongW, SetWindowLong);

EXPORT intptr_t SetWindowLongPtr(HWND h, int index, intptr_t v) { return set_long(h, index, v); }
ALIAS(SetWindowLongPtrW, SetWindowLongPtr);

EXPORT WINBOOL SetLayeredWindowAttributes(HWND h, uint32_t key, unsigned char alpha, uint32_t flags)
{
    Display *d = xbegin();
    WINBOOL ok = 0;
    (void)key;
    if (!d) return 0;
    Window w = top(d, h);
    if (w && (state(w)->exstyle & WS_EX_LAYERED)) {
        if (flags & 2) { /* LWA_ALPHA: the compositor's opacity property */
            unsigned long op = alpha * 0x01010101UL;
            XChangeProperty(d, w, xatom(d, "_NET_WM_WINDOW_OPACITY"), XA_CARDINAL, 32, PropModeReplace,
                            (unsigned char *)&op, 1);
        }
        ok = 1;
    }
    return xend() && ok;
}

static int get_text(HWND h, char **s)
{
    Display *d = xbegin();
    *s = NULL;
    if (!d) return 0;
    Window w = top(d, h);
    if (w) *s = title(d, w);
    xend();
    return w != 0;
}

EXPORT int GetWindowTextW(HWND h, WCHAR *buf, int max)
{
    char *s;
    int n = 0;
    get_text(h, &s);
    if (max > 0) n = utf8_to_utf16(s ? s : "", buf, max);
    free(s);
    return n;
}

EXPORT WINBOOL SetWindowText(HWND h, const char *text)
{
    Display *d = xbegin();
    XTextProperty tp;
    char *list[1] = { (char *)(text ? text : "") };
    if (!d) return 0;
    Window w = top(d, h);
    if (!w) { xend(); return 0; }
    XChangeProperty(d, w, xatom(d, "_NET_WM_NAME"), xatom(d, "UTF8_STRING"), 8, PropModeReplace,
                    (unsigned char *)list[0], (int)strlen(list[0]));
    if (Xutf8TextListToTextProperty(d, list, 1, XStdICCTextStyle, &tp) >= Success) {
        XSetWMName(d, w, &tp);
        XFree(tp.value);
    }
    return xend();
}

EXPORT WINBOOL SetWindowTextW(HWND h, const WCHAR *text)
{
    char *s = utf16_to_utf8(text);
    WINBOOL r = SetWindowText(h, s);
    free(s);
    return r;
}

EXPORT HWND FindWindow(const char *cls, const char *name)
{
    Display *d = xbegin();
    Window *ws, found = 0;
    if (!d) return NULL;
    int n = toplevels(d, &ws);
    for (int i = 0; i < n && !found; i++) {
        int match = 1;
        if (name) {
            char *t = title(d, ws[i]);
            match = t && strcmp(t, name) == 0;
            free(t);
        }
        if (match && cls) {
            XClassHint ch;
            match = 0;
            if (XGetClassHint(d, ws[i], &ch)) {
                match = strcmp(ch.res_class, cls) == 0 || strcmp(ch.res_name, cls) == 0;
                XFree(ch.res_name);
                XFree(ch.res_class);
            }
        }
        if (match) found = ws[i];
    }
    free(ws);
    xend();
    return (HWND)(uintptr_t)found;
}

EXPORT HWND FindWindowW(const WCHAR *cls, const WCHAR *name)
{
    char *c = utf16_to_utf8(cls), *n = utf16_to_utf8(name);
    HWND r = FindWindow(c, n);
    free(c);
    free(n);
    return r;
}

EXPORT WINBOOL EnumWindows(ENUMPROC cb, intptr_t lp)
{
    Display *d = xbegin();
    Window *ws;
    if (!d) return 0;
    int n = toplevels(d, &ws);
    xend(); /* the callback calls back into this library */
    for (int i = 0; i < n; i++)
        if (!cb((HWND)(uintptr_t)ws[i], lp)) break;
    free(ws);
    return 1;
}

static void descendants(Display *d, Window w, Window **out, int *n)
{
    Window r, p, *kids = NULL;
    unsigned int k = 0;
    if (!XQueryTree(d, w, &r, &p, &kids, &k)) return;
    for (unsigned int i = k; i-- > 0;) {
        *out = realloc(*out, (*n + 1) * sizeof(Window));
        (*out)[(*n)++] = kids[i];
        descendants(d, kids[i], out, n);
    }
    if (kids) XFree(kids);
}

EXPORT WINBOOL EnumChildWindows(HWND parent, ENUMPROC cb, intptr_t lp)
{
    Display *d = xbegin();
    Window *ws = NULL;
    int n = 0;
    if (!d) return 0;
    if (!parent) n = toplevels(d, &ws);
    else descendants(d, xid(parent), &ws, &n);
    xend();
    for (int i = 0; i < n; i++)
        if (!cb((HWND)(uintptr_t)ws[i], lp)) break;
    free(ws);
    return 1;
}

EXPORT uint32_t GetWindowThreadProcessId(HWND h, uint32_t *pid)
{
    Display *d = xbegin();
    uint32_t p = 0;
    if (d) {
        Window w = top(d, h);
        if (w) p = pid_of(d, w);
        if (!p && w != xid(h)) p = pid_of(d, xid(h));
        xend();
    }
    if (pid) *pid = p;
    return p; /* the main thread's id is the process id */
}

/* WM_SYSCOMMAND SC_CLOSE / WM_CLOSE ask the window to close (WM_DELETE_WINDOW); WM_SETREDRAW and
 * other messages have no counterpart for a foreign X window and return 0. */
EXPORT intptr_t SendMessage(HWND h, uint32_t msg, uintptr_t wp, intptr_t lp)
{
    (void)lp;
    if (msg != 0x10 && !(msg == 0x112 && (wp & 0xFFF0) == 0xF060)) return 0;
    Display *d = xbegin();
    Atom *protos, del;
    int n = 0, polite = 0;
    if (!d) return 0;
    Window w = top(d, h);
    if (w) {
        del = xatom(d, "WM_DELETE_WINDOW");
        if (XGetWMProtocols(d, w, &protos, &n)) {
            for (int i = 0; i < n; i++) polite |= protos[i] == del;
            XFree(protos);
        }
        if (polite) {
            XEvent e;
            memset(&e, 0, sizeof e);
            e.xclient.type = ClientMessage;
            e.xclient.window = w;
            e.xclient.message_type = xatom(d, "WM_PROTOCOLS");
            e.xclient.format = 32;
            e.xclient.data.l[0] = (long)del;
            e.xclient.data.l[1] = CurrentTime;
            XSendEvent(d, w, False, NoEventMask, &e);
        } else XKillClient(d, w);
    }
    xend();
    return 0;
}
ALIAS(SendMessageW, SendMessage);

/* Key messages become X key events sent to the window; any other message is posted the way Mono's
 * X11 driver receives posted messages. */
EXPORT WINBOOL PostMessage(HWND h, uint32_t msg, uintptr_t wp, intptr_t lp)
{
    Display *d = xbegin();
    if (!d) return 0;
    Window w = xid(h);
    if (msg == 0x100 || msg == 0x101 || msg == 0x104 || msg == 0x105) {
        XEvent e;
        Window r, c;
        int rx, ry, x, y;
        unsigned int m = 0;
        memset(&e, 0, sizeof e);
        XQueryPointer(d, DefaultRootWindow(d), &r, &c, &rx, &ry, &x, &y, &m);
        e.xkey.type = (msg & 1) ? KeyRelease : KeyPress;
        e.xkey.display = d;
        e.xkey.window = w;
        e.xkey.root = DefaultRootWindow(d);
        e.xkey.time = CurrentTime;
        e.xkey.x = e.xkey.y = 1;
        e.xkey.x_root = rx;
        e.xkey.y_root = ry;
        e.xkey.state = m & 0xFF;
        e.xkey.keycode = XKeysymToKeycode(d, vk_keysym((int)(wp & 0xFF), (lp >> 24) & 1));
        e.xkey.same_screen = True;
        XSendEvent(d, w, True, (msg & 1) ? KeyReleaseMask : KeyPressMask, &e);
    } else xpost(d, w, msg, wp, (uintptr_t)lp);
    return xend();
}
ALIAS(PostMessageW, PostMessage);

/* ---- keyboard ---- */
EXPORT uint32_t MapVirtualKey(uint32_t code, uint32_t type)
{
    int vk;
    KeySym s;
    switch (type) {
    case 0: return (uint32_t)vk_scan((int)code);                       /* MAPVK_VK_TO_VSC */
    case 1: case 3:                                                    /* MAPVK_VSC_TO_VK(_EX) */
        vk = scan_vk((int)(code & 0xFF), (code >> 8) == 0xE0);
        if (type == 1 && vk >= 0xA0 && vk <= 0xA5) vk = 0x10 + (vk - 0xA0) / 2;
        if (type == 3 && vk >= 0x10 && vk <= 0x12) vk = 0xA0 + 2 * (vk - 0x10) + ((code >> 8) == 0xE0);
        return (uint32_t)vk;
    case 2:                                                            /* MAPVK_VK_TO_CHAR */
        s = vk_keysym((int)code, 0);
        if (s >= XK_a && s <= XK_z) return (uint32_t)(s - XK_a + 'A');
        if (s >= 0x20 && s < 0x7F) return (uint32_t)s;
        return s == XK_Return ? '\r' : s == XK_Tab ? '\t' : s == XK_BackSpace ? '\b' : s == XK_Escape ? 0x1B : 0;
    }
    return 0;
}
ALIAS(MapVirtualKeyW, MapVirtualKey);

/* A keycode producing keysym s unshifted; characters without one get a spare keycode bound to them. */
static KeyCode unicode_keycode(Display *d, unsigned int ch)
{
    static KeyCode spare[8];
    static KeySym spare_sym[8];
    static int nspare = -1, next;
    KeySym s = ch == '\r' || ch == '\n' ? XK_Return : ch == '\t' ? XK_Tab : ch == '\b' ? XK_BackSpace
             : (ch >= 0x20 && ch < 0x7F) || (ch >= 0xA0 && ch < 0x100) ? ch : 0x01000000 | ch;
    int lo, hi, per;
    KeyCode kc = XKeysymToKeycode(d, s);
    if (kc && XkbKeycodeToKeysym(d, kc, 0, 0) == s) return kc;
    for (int i = 0; i < nspare; i++)
        if (spare_sym[i] == s) return spare[i];
    XDisplayKeycodes(d, &lo, &hi);
    if (nspare < 0) { /* keycodes with no symbols, from the top */
        KeySym *map = XGetKeyboardMapping(d, lo, hi - lo + 1, &per);
        nspare = 0;
        for (int k = hi; k >= lo && nspare < 8; k--) {
            int empty = 1;
            for (int j = 0; j < per; j++) empty &= map[(k - lo) * per + j] == NoSymbol;
            if (empty) spare[nspare++] = (KeyCode)k;
        }
        XFree(map);
    }
    if (!nspare) return 0;
    int i = next++ % nspare;
    KeySym both[2] = { s, s };
    XChangeKeyboardMapping(d, spare[i], 2, both, 1);
    XSync(d, False);
    spare_sym[i] = s;
    return spare[i];
}

/* While input is blocked, this connection holds the keyboard and the pointer (a grab on the root
 * window), so what is typed or clicked on the display reaches no window; the grab is released
 * around the program's own SendInput events. */
static int blocked;

static void block_grab(Display *d, int on)
{
    Window root = DefaultRootWindow(d);
    if (!on) {
        XUngrabKeyboard(d, CurrentTime);
        XUngrabPointer(d, CurrentTime);
        return;
    }
    XGrabKeyboard(d, root, False, GrabModeAsync, GrabModeAsync, CurrentTime);
    XGrabPointer(d, root, False, ButtonPressMask | ButtonReleaseMask, GrabModeAsync, GrabModeAsync, None, None, CurrentTime);
}

EXPORT uint32_t SendInput(uint32_t n, unsigned char *inputs, int size)
{
    Display *d = xbegin();
    uint32_t done = 0;
    int off = size >= 40 ? 8 : 4; /* the union follows the type field, pointer-aligned */
    if (!d) return 0;
    if (blocked) block_grab(d, 0);
    for (uint32_t i = 0; i < n; i++) {
        unsigned char *in = inputs + (size_t)i * size;
        uint32_t type;
        memcpy(&type, in, 4);
        if (type == 1) { /* INPUT_KEYBOARD */
            uint16_t vk, scan;
            uint32_t fl;
            KeyCode kc;
            memcpy(&vk, in + off, 2);
            memcpy(&scan, in + off + 2, 2);
            memcpy(&fl, in + off + 4, 4);
            if (fl & 0x4) kc = unicode_keycode(d, scan);                       /* KEYEVENTF_UNICODE */
            else {
                if (fl & 0x8) { int v = scan_vk(scan & 0xFF, (fl & 1) || (scan >> 8) == 0xE0); if (v) vk = v; }
                kc = XKeysymToKeycode(d, vk_keysym(vk, fl & 1));
            }
            if (kc) { XTestFakeKeyEvent(d, kc, !(fl & 0x2), CurrentTime); done++; }
        } else if (type == 0) { /* INPUT_MOUSE */
            int32_t dx, dy, data;
            uint32_t fl;
            memcpy(&dx, in + off, 4);
            memcpy(&dy, in + off + 4, 4);
            memcpy(&data, in + off + 8, 4);
            memcpy(&fl, in + off + 12, 4);
            if (fl & 0x1) {
                if (fl & 0x8000) {
                    int sw = DisplayWidth(d, DefaultScreen(d)), sh = DisplayHeight(d, DefaultScreen(d));
                    XTestFakeMotionEvent(d, -1, (int)((int64_t)dx * sw / 65536), (int)((int64_t)dy * sh / 65536), CurrentTime);
                } else XTestFakeRelativeMotionEvent(d, dx, dy, CurrentTime);
            }
            static const struct { uint32_t flag; unsigned int button; Bool press; } b[] = {
                {0x2, 1, True}, {0x4, 1, False}, {0x8, 3, True}, {0x10, 3, False}, {0x20, 2, True}, {0x40, 2, False},
            };
            for (int k = 0; k < 6; k++)
                if (fl & b[k].flag) XTestFakeButtonEvent(d, b[k].button, b[k].press, CurrentTime);
            if (fl & 0x180) /* XDOWN/XUP: XBUTTON1 -> 8, XBUTTON2 -> 9 */
                XTestFakeButtonEvent(d, (data & 2) ? 9 : 8, (fl & 0x80) != 0, CurrentTime);
            if (fl & 0x1800) { /* WHEEL (up = 4) / HWHEEL (right = 7) in notches of 120 */
                int notches = abs(data) / 120 ? abs(data) / 120 : data != 0;
                unsigned int bt = (fl & 0x800) ? (data > 0 ? 4 : 5) : (data > 0 ? 7 : 6);
                for (int k = 0; k < notches; k++) {
                    XTestFakeButtonEvent(d, bt, True, CurrentTime);
                    XTestFakeButtonEvent(d, bt, False, CurrentTime);
                }
            }
            done++;
        }
    }
    XSync(d, False); /* the server has handled the events before the grab returns */
    if (blocked) block_grab(d, 1);
    xend();
    return done;
}

EXPORT WINBOOL BlockInput(WINBOOL block)
{
    Display *d = xbegin();
    WINBOOL r = !(block && blocked);
    if (!d) return 0;
    block_grab(d, block != 0);
    blocked = block != 0;
    return xend() && r;
}

static int key_down(Display *d, int vk)
{
    char map[32];
    Window r, c;
    int x, y, down = 0;
    unsigned int m = 0;
    if (vk == 1 || vk == 2 || vk == 4) { /* mouse buttons left, right, middle */
        XQueryPointer(d, DefaultRootWindow(d), &r, &c, &x, &y, &x, &y, &m);
        return (m & (vk == 1 ? Button1Mask : vk == 2 ? Button3Mask : Button2Mask)) != 0;
    }
    XQueryKeymap(d, map);
    for (int ext = 0; ext < 2; ext++) {
        int v = vk;
        for (int side = 0; side < 2; side++) {
            if (vk >= 0x10 && vk <= 0x12) v = 0xA0 + 2 * (vk - 0x10) + side; /* either Shift/Ctrl/Alt */
            KeyCode kc = XKeysymToKeycode(d, vk_keysym(v, ext));
            if (kc) down |= (map[kc / 8] >> (kc % 8)) & 1;
        }
    }
    return down;
}

static int toggled(Display *d, int vk)
{
    Bool on = False;
    const char *name = vk == 0x14 ? "Caps Lock" : vk == 0x90 ? "Num Lock" : vk == 0x91 ? "Scroll Lock" : NULL;
    if (name) XkbGetNamedIndicator(d, xatom(d, name), NULL, &on, NULL, NULL);
    return on;
}

EXPORT int16_t GetKeyState(int vk)
{
    Display *d = xbegin();
    int v = 0;
    if (!d) return 0;
    v = (key_down(d, vk) ? 0xFF80 : 0) | toggled(d, vk);
    xend();
    return (int16_t)v;
}

EXPORT int16_t GetAsyncKeyState(int vk)
{
    Display *d = xbegin();
    int v;
    if (!d) return 0;
    v = key_down(d, vk) ? 0x8000 : 0;
    xend();
    return (int16_t)v;
}

/* Only the US layout exists: a loaded layout is its handle, and VkKeyScanExW reads the US table. */
EXPORT HANDLE LoadKeyboardLayout(const char *klid, uint32_t flags)
{
    (void)flags;
    uintptr_t lang = klid ? strtoul(klid, NULL, 16) & 0xFFFF : 0;
    return (HANDLE)(lang << 16 | lang);
}

EXPORT HANDLE LoadKeyboardLayoutW(const WCHAR *klid, uint32_t flags)
{
    char *s = utf16_to_utf8(klid);
    HANDLE r = LoadKeyboardLayout(s, flags);
    free(s);
    return r;
}

EXPORT WINBOOL UnloadKeyboardLayout(HANDLE hkl) { return hkl != NULL; }

EXPORT int16_t VkKeyScanExW(WCHAR ch, HANDLE hkl)
{
    static const char plain[] = ";=,-./`[\\]'", shifted[] = ":+<_>?~{|}\"", vks[] = "\xBA\xBB\xBC\xBD\xBE\xBF\xC0\xDB\xDC\xDD\xDE";
    static const char digits_shifted[] = ")!@#$%^&*(";
    const char *p;
    (void)hkl;
    if (ch >= 'a' && ch <= 'z') return ch - 'a' + 0x41;
    if (ch >= 'A' && ch <= 'Z') return 0x100 | ch;
    if (ch >= '0' && ch <= '9') return ch;
    if (ch == ' ' || ch == '\t' || ch == '\r' || ch == '\b') return ch == '\r' ? 0x0D : ch;
    if (ch == '\n') return 0x20D; /* Ctrl+Enter */
    if (ch && ch < 0x80 && (p = strchr(digits_shifted, ch))) return 0x100 | ('0' + (p - digits_shifted));
    if (ch && ch < 0x80 && (p = strchr(plain, ch))) return (unsigned char)vks[p - plain];
    if (ch && ch < 0x80 && (p = strchr(shifted, ch))) return 0x100 | (unsigned char)vks[p - shifted];
    return -1;
}

/* ---- hot keys: X key grabs on the root window; the key press is posted as WM_HOTKEY ---- */
static struct hotkey { Window hwnd; int id; unsigned int mods; int vk; KeyCode kc; } *hotkeys;
static int nhotkeys;
static const unsigned int lockmods[4] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

static unsigned int xmods(unsigned int m) /* MOD_ALT 1, MOD_CONTROL 2, MOD_SHIFT 4, MOD_WIN 8 */
{
    return ((m & 1) ? Mod1Mask : 0) | ((m & 2) ? ControlMask : 0) | ((m & 4) ? ShiftMask : 0) | ((m & 8) ? Mod4Mask : 0);
}

void xhotkey_event(Display *d, XKeyEvent *e)
{
    unsigned int st = e->state & (ShiftMask | ControlMask | Mod1Mask | Mod4Mask);
    for (int i = 0; i < nhotkeys; i++)
        if (hotkeys[i].kc == e->keycode && xmods(hotkeys[i].mods) == st)
            xpost(d, hotkeys[i].hwnd, 0x312, (uintptr_t)hotkeys[i].id,
                  ((uintptr_t)hotkeys[i].vk << 16) | (hotkeys[i].mods & 0xF));
}

static void *hotkey_thread(void *arg) /* handles the grabbed key presses while hot keys exist */
{
    (void)arg;
    for (;;) {
        struct timespec t = { 0, 50 * 1000000L };
        nanosleep(&t, NULL);
        Display *d = xbegin();
        int n = nhotkeys;
        if (d) xend(); /* xend dispatches pending key presses */
        if (!n) return NULL;
    }
}

EXPORT WINBOOL RegisterHotKey(HWND h, int id, uint32_t mods, uint32_t vk)
{
    Display *d = xbegin();
    if (!d) return 0;
    KeyCode kc = XKeysymToKeycode(d, vk_keysym((int)vk, 0));
    for (int i = 0; i < nhotkeys; i++)
        if ((hotkeys[i].hwnd == xid(h) && hotkeys[i].id == id) ||
            (hotkeys[i].kc == kc && xmods(hotkeys[i].mods) == xmods(mods))) kc = 0;
    if (!kc) { xend(); return 0; }
    for (int i = 0; i < 4; i++)
        XGrabKey(d, kc, xmods(mods) | lockmods[i], DefaultRootWindow(d), False, GrabModeAsync, GrabModeAsync);
    XSync(d, False);
    if (!xend()) { /* another client holds the key */
        d = xbegin();
        for (int i = 0; i < 4; i++) XUngrabKey(d, kc, xmods(mods) | lockmods[i], DefaultRootWindow(d));
        xend();
        return 0;
    }
    d = xbegin();
    hotkeys = realloc(hotkeys, (nhotkeys + 1) * sizeof *hotkeys);
    hotkeys[nhotkeys] = (struct hotkey){ xid(h), id, mods, (int)vk, kc };
    if (nhotkeys++ == 0) {
        pthread_t t;
        pthread_create(&t, NULL, hotkey_thread, NULL);
        pthread_detach(t);
    }
    xend();
    return 1;
}

EXPORT WINBOOL UnregisterHotKey(HWND h, int id)
{
    Display *d = xbegin();
    WINBOOL found = 0;
    if (!d) return 0;
    for (int i = 0; i < nhotkeys; i++)
        if (hotkeys[i].hwnd == xid(h) && hotkeys[i].id == id) {
            for (int k = 0; k < 4; k++)
                XUngrabKey(d, hotkeys[i].kc, xmods(hotkeys[i].mods) | lockmods[k], DefaultRootWindow(d));
            hotkeys[i] = hotkeys[--nhotkeys];
            found = 1;
            break;
        }
    xend();
    return found;
}

/* ---- device contexts, cursor, idle time, capture ---- */
EXPORT HANDLE GetWindowDC(HWND h) /* a DC is the X window it draws on; NULL = the whole screen */
{
    Display *d = xbegin();
    Window w;
    if (!d) return NULL;
    w = h ? xid(h) : DefaultRootWindow(d);
    xend();
    return (HANDLE)(uintptr_t)w;
}

EXPORT int ReleaseDC(HWND h, HANDLE dc) { (void)h; return dc != NULL; }

typedef struct { uint32_t cbSize, flags; HANDLE hCursor; int32_t x, y; } CURSORINFO;

EXPORT WINBOOL GetCursorInfo(CURSORINFO *ci)
{
    Display *d;
    Window r, c;
    int x, y;
    unsigned int m;
    if (!ci || ci->cbSize != sizeof *ci || !(d = xbegin())) return 0;
    XQueryPointer(d, DefaultRootWindow(d), &r, &c, &ci->x, &ci->y, &x, &y, &m);
    ci->flags = 1;       /* CURSOR_SHOWING: the X pointer is always shown */
    ci->hCursor = NULL;  /* the cursor image is not available to X core clients */
    return xend();
}

/* There are no icon objects here: copying or inspecting a cursor icon fails, and there is none to
 * destroy. */
EXPORT HANDLE CopyIcon(HANDLE icon) { (void)icon; return NULL; }
EXPORT WINBOOL GetIconInfo(HANDLE icon, void *info) { (void)icon; (void)info; return 0; }
EXPORT WINBOOL DestroyIcon(HANDLE icon) { return icon != NULL; }

typedef struct { uint32_t cbSize, dwTime; } LASTINPUTINFO;

EXPORT WINBOOL GetLastInputInfo(LASTINPUTINFO *li)
{
    Display *dpy;
    int op, ev, er, ok = 0;
    if (!li || li->cbSize != sizeof *li || !(dpy = xbegin())) return 0;
    if (XQueryExtension(dpy, "MIT-SCREEN-SAVER", &op, &ev, &er)) {
        /* MIT-SCREEN-SAVER QueryInfo: milliseconds since the last input */
        xScreenSaverQueryInfoReq *req;
        xScreenSaverQueryInfoReply rep;
        LockDisplay(dpy);
        GetReq(ScreenSaverQueryInfo, req);
        req->reqType = op;
        req->saverReqType = X_ScreenSaverQueryInfo;
        req->drawable = DefaultRootWindow(dpy);
        ok = _XReply(dpy, (xReply *)&rep, 0, xTrue);
        UnlockDisplay(dpy);
        SyncHandle();
        if (ok) {
            struct timespec t;
            clock_gettime(CLOCK_MONOTONIC, &t); /* the clock of Environment.TickCount */
            li->dwTime = (uint32_t)(t.tv_sec * 1000 + t.tv_nsec / 1000000) - rep.idle;
        }
    }
    return xend() && ok;
}

/* While a mouse button is held, the window under the pointer holds the capture. */
EXPORT HWND GetCapture(void)
{
    Display *d = xbegin();
    Window r, c, w = 0;
    int x, y;
    unsigned int m = 0;
    if (!d) return NULL;
    XQueryPointer(d, DefaultRootWindow(d), &r, &c, &x, &y, &x, &y, &m);
    if (m & (Button1Mask | Button2Mask | Button3Mask))
        for (Window cur = c; cur; cur = c) { /* the deepest window under the pointer */
            w = cur;
            if (!XQueryPointer(d, cur, &r, &c, &x, &y, &x, &y, &m)) break;
        }
    xend();
    return (HWND)(uintptr_t)w;
}

/* Shared declarations of the native stand-in for the Windows DLLs (user32, kernel32, gdi32,
 * dwmapi, winmm) over the X display; see x11.c. */
#ifndef WIN32STUB_H
#define WIN32STUB_H
#include <stdint.h>
#include <X11/Xlib.h>

typedef int WINBOOL;
typedef void *HANDLE;
typedef void *HWND;
typedef uint16_t WCHAR;
#define EXPORT __attribute__((visibility("default")))
/* One function under several entry-point names (Mono binds the exact name, name+A or name+W). */
#define ALIAS(name, target) EXPORT __typeof__(target) name __attribute__((alias(#target)))

#pragma GCC visibility push(hidden)
/* The X connection, used under one lock: xbegin() locks, opens the display on first use and traps
 * X errors; xend() syncs, handles pending events, unlocks and returns 0 if an X error occurred. */
Display *xbegin(void);
int xend(void);
int xalive(Display *d, Window w);    /* whether the window exists, without counting an X error */
Window xid(HWND h);                   /* a handle as X window id (X carries 32 bits) */
Window xtoplevel(Display *d, Window w); /* the top-level window holding w, 0 if none */
Atom xatom(Display *d, const char *name);
/* Posts a window message the way Mono's X11 driver receives it (ClientMessage _SWF_PostMessageAtom). */
void xpost(Display *d, Window hwnd, uint32_t msg, uintptr_t wparam, uintptr_t lparam);
void xhotkey_event(Display *d, XKeyEvent *e);   /* in user32.c */

/* US keyboard table: virtual key <-> scan code <-> X keysym. */
KeySym vk_keysym(int vk, int extended);
int vk_scan(int vk);
int scan_vk(int scan, int extended);

/* Text conversions for the W entry points; return the length written (without the NUL). */
int utf8_to_utf16(const char *s, WCHAR *out, int max);
char *utf16_to_utf8(const WCHAR *s);  /* malloc'ed, NULL for NULL */
#pragma GCC visibility pop
#endif

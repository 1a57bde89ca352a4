/* Stand-in for the Windows user32.dll over X11: the window calls of clsFindWinvb and frmMain.
   A handle is an X window id. A handle that names no window does nothing and returns 0; no X
   error handler is set, so Mono's own stays in place. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <string.h>

typedef int (*EnumProc)(int hwnd, int lParam);
typedef struct { int Left, Top, Right, Bottom; } RECT;

static Display *display(void)
{
    static Display *d = NULL;
    if (d == NULL) d = XOpenDisplay(NULL);
    return d;
}

/* The top-level window (a child of the root) that holds w, or 0 when w is no window of the
   display; looks two levels down, as far as Mono's form windows go. */
static Window top_level(Display *d, Window w)
{
    Window root, parent, *tops = NULL, *kids = NULL;
    unsigned int n = 0, m = 0, found = 0;
    if (d == NULL || w == 0 || w == (Window)-1 || (w >> 32) != 0) return 0;
    if (!XQueryTree(d, DefaultRootWindow(d), &root, &parent, &tops, &n)) return 0;
    for (unsigned int i = 0; i < n && !found; i++) {
        if (tops[i] == w) { found = tops[i]; break; }
        if (XQueryTree(d, tops[i], &root, &parent, &kids, &m)) {
            for (unsigned int k = 0; k < m; k++) if (kids[k] == w) found = tops[i];
            if (kids) XFree(kids);
        }
    }
    if (tops) XFree(tops);
    return found;
}

int EnumWindows(EnumProc callback, int lParam)
{
    Display *d = display();
    Window root, parent, *tops = NULL;
    unsigned int n = 0;
    if (d == NULL || callback == NULL || !XQueryTree(d, DefaultRootWindow(d), &root, &parent, &tops, &n)) return 0;
    for (unsigned int i = 0; i < n; i++)
        if (!callback((int)tops[i], lParam)) break;
    if (tops) XFree(tops);
    return 1;
}

int GetWindowTextA(long hwnd, char *text, int size)
{
    Display *d = display();
    char *name = NULL;
    if (text && size > 0) text[0] = '\0';
    if (text == NULL || size <= 0 || !top_level(d, (Window)hwnd) || !XFetchName(d, (Window)hwnd, &name) || name == NULL) return 0;
    int n = (int)strlen(name);
    if (n > size - 1) n = size - 1;
    memcpy(text, name, n);
    text[n] = '\0';
    XFree(name);
    return n;
}

int GetWindowRect(int hwnd, RECT *rect)
{
    Display *d = display();
    XWindowAttributes a;
    Window child;
    int x = 0, y = 0;
    if (rect == NULL || !top_level(d, (Window)(unsigned int)hwnd) || !XGetWindowAttributes(d, (Window)(unsigned int)hwnd, &a)) return 0;
    XTranslateCoordinates(d, (Window)(unsigned int)hwnd, DefaultRootWindow(d), 0, 0, &x, &y, &child);
    rect->Left = x;
    rect->Top = y;
    rect->Right = x + a.width;
    rect->Bottom = y + a.height;
    return 1;
}

/* Index -8 (the owner): the window's top-level window becomes transient for the owner. */
int SetWindowLongA(long hwnd, int index, int newLong)
{
    Display *d = display();
    Window top = top_level(d, (Window)hwnd);
    if (index != -8 || !top || !top_level(d, (Window)(unsigned int)newLong)) return 0;
    XSetTransientForHint(d, top, (Window)(unsigned int)newLong);
    XFlush(d);
    return 0;
}

long SetForegroundWindow(long hwnd)
{
    Display *d = display();
    Window top = top_level(d, (Window)hwnd);
    if (!top) return 0;
    XRaiseWindow(d, top);
    XFlush(d);
    return 1;
}

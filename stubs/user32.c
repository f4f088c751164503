/* Stand-in for the Windows user32 DLL, which can't be had off Windows: builds libuser32.so, which
 * Mono loads for Form1's Declare lines. It does user32's part over Xlib, with X window ids as the
 * Integer handles. Mono's windows carry no Windows class name, so FindWindowA matches the title alone. */
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

typedef struct { int Left, Top, Right, Bottom; } RECTANGLE;

static Display *dpy;
static int failed;
static int (*previous)(Display *, XErrorEvent *);

static int on_error(Display *d, XErrorEvent *e) { failed = 1; return 0; }

/* Opens the display once, and catches X errors until end_call: Xlib's own handler ends the program. */
static int begin_call(void)
{
    if (!dpy) dpy = XOpenDisplay(NULL);
    if (!dpy) return 0;
    failed = 0;
    previous = XSetErrorHandler(on_error);
    return 1;
}

/* Puts back the handler that was there (Mono's); nonzero when the call raised no X error. */
static int end_call(void)
{
    XSync(dpy, False);
    XSetErrorHandler(previous);
    return !failed;
}

static int has_name(Window w, const char *title)
{
    char *name = NULL;
    int same = XFetchName(dpy, w, &name) && name && strcmp(name, title) == 0;
    if (name) XFree(name);
    return same;
}

/* The top-level window named title, or the named window inside a window manager's frame; 0 if none. */
int FindWindowA(const char *class_name, const char *title)
{
    Window root, parent, *tops = NULL, *inner = NULL, found = 0;
    unsigned int n = 0, m, i, j;
    if (!title || !begin_call()) return 0;
    if (XQueryTree(dpy, DefaultRootWindow(dpy), &root, &parent, &tops, &n)) {
        for (i = 0; i < n && !found; i++) {
            if (has_name(tops[i], title)) found = tops[i];
            else if (XQueryTree(dpy, tops[i], &root, &parent, &inner, &m)) {
                for (j = 0; j < m && !found; j++)
                    if (has_name(inner[j], title)) found = inner[j];
                if (inner) XFree(inner);
                inner = NULL;
            }
        }
        if (tops) XFree(tops);
    }
    return end_call() ? (int)found : 0;
}

/* Moves and sizes the window; a size below its minimum is raised to it, as Windows does. */
int SetWindowPos(int hwnd, int after, int x, int y, int cx, int cy, int flags)
{
    XSizeHints hints;
    long supplied;
    Window top, root, parent, child, *children;
    unsigned int n;
    int min_w = 1, min_h = 1, dx, dy;
    if (!begin_call()) return 0;
    if (XGetWMNormalHints(dpy, hwnd, &hints, &supplied) && (hints.flags & PMinSize)) {
        if (hints.min_width > min_w) min_w = hints.min_width;
        if (hints.min_height > min_h) min_h = hints.min_height;
    }
    /* Inside a window manager's frame, the frame is placed so that the window itself lands at x, y. */
    for (top = hwnd; XQueryTree(dpy, top, &root, &parent, &children, &n); top = parent) {
        if (children) XFree(children);
        if (parent == root) break;
    }
    if (top != (Window)hwnd && XTranslateCoordinates(dpy, hwnd, top, 0, 0, &dx, &dy, &child)) {
        x -= dx;
        y -= dy;
    }
    XMoveResizeWindow(dpy, hwnd, x, y, cx < min_w ? min_w : cx, cy < min_h ? min_h : cy);
    return end_call();
}

/* Fills rect with the window's rectangle on the screen; a failed call leaves it as it was. */
int GetWindowRect(int hwnd, RECTANGLE *rect)
{
    XWindowAttributes a;
    Window child;
    int x, y, ok;
    if (!begin_call()) return 0;
    ok = XGetWindowAttributes(dpy, hwnd, &a)
        && XTranslateCoordinates(dpy, hwnd, a.root, 0, 0, &x, &y, &child);
    if (!end_call() || !ok) return 0;
    rect->Left = x;
    rect->Top = y;
    rect->Right = x + a.width;
    rect->Bottom = y + a.height;
    return 1;
}

/*
 * user32.c - a stand-in for the user32.dll functions that Print Screen calls,
 * answering from the X display the program runs on ($DISPLAY).
 *
 * Mono loads it as libuser32.dll.so for DllImport "user32.dll". Window handles
 * are X window ids (under Mono a Form's Handle is its X window id).
 *
 * Two connections of our own, both guarded by one mutex: one for the queries,
 * opened lazily, and one that owns the hotkey grabs and is read by a
 * background thread, which posts WM_HOTKEY to the registering window as the
 * ClientMessage that Mono's Windows Forms turns into a message.
 *
 * Build: gcc -shared -fPIC -O2 -o libuser32.dll.so user32.c -lX11 -lpthread
 */

#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/keysym.h>
#include <X11/cursorfont.h>
#include <pthread.h>
#include <poll.h>
#include <string.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { int x, y; } POINT;

typedef struct {
    int cbSize;
    int flags;
    Window hCursor;
    POINT ptScreenPos;
} CURSORINFO;

typedef struct {
    int cbSize;
    RECT rcWindow;
    RECT rcClient;
    int dwStyle, dwExStyle, dwWindowStatus;
    int cxWindowBorders, cyWindowBorders;
    unsigned short atomWindowType, wCreatorVersion;
} WINDOWINFO;

#define CURSOR_SHOWING  1
#define WS_VISIBLE      0x10000000
#define IDC_HAND        32649
#define WM_HOTKEY       0x312
#define MOD_ALT         1
#define MOD_CONTROL     2
#define MOD_SHIFT       4
#define MOD_WIN         8
#define MOD_NOREPEAT    0x4000
#define VK_SNAPSHOT     0x2C
#define VK_F1           0x70
#define VK_F12          0x7B
#define MAX_HOTKEYS     64

struct hotkey {
    Window hwnd;
    int id;
    unsigned mods;      /* Windows MOD_* bits, without MOD_NOREPEAT */
    unsigned vk;
    KeyCode code;
    unsigned xmods;     /* the same modifiers as X masks */
};

static pthread_mutex_t x_lock = PTHREAD_MUTEX_INITIALIZER;
static Display *query_dpy;      /* for the query functions */
static Display *hotkey_dpy;     /* owns the grabs, read by hotkey_thread */
static Atom post_atom;
static Cursor hand_cursor;
static struct hotkey hotkeys[MAX_HOTKEYS];
static int hotkey_count;

/* Lock-key variants grabbed with each hotkey, so Caps Lock and Num Lock don't break it. */
static const unsigned lock_variants[] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

/*
 * X errors. Our handler is installed only while the mutex is held (every read
 * of our connections happens then), so a bad window id never reaches Xlib's
 * default handler, which exits. Errors of other connections go to the handler
 * that was there before.
 */
static XErrorHandler prev_handler;
static int x_error;

static int on_x_error(Display *d, XErrorEvent *e)
{
    if (d != query_dpy && d != hotkey_dpy)
        return prev_handler ? prev_handler(d, e) : 0;
    x_error = e->error_code;
    return 0;
}

static void lock_x(void)
{
    pthread_mutex_lock(&x_lock);
    prev_handler = XSetErrorHandler(on_x_error);
}

static void unlock_x(void)
{
    XErrorHandler cur = XSetErrorHandler(prev_handler);

    if (cur != on_x_error)              /* someone set a handler meanwhile: keep it */
        XSetErrorHandler(cur);
    pthread_mutex_unlock(&x_lock);
}

/* The query connection, opened on first use. Call with the lock held. */
static Display *get_query_dpy(void)
{
    if (!query_dpy)
        query_dpy = XOpenDisplay(NULL);
    return query_dpy;
}

/* The root child (top-level window) that holds w, or 0. */
static Window top_level_of(Display *d, Window w)
{
    Window root = DefaultRootWindow(d), parent, *children;
    unsigned n;

    while (w && w != root) {
        if (!XQueryTree(d, w, &root, &parent, &children, &n))
            return 0;
        if (children)
            XFree(children);
        if (parent == root)
            return w;
        w = parent;
    }
    return 0;
}

int SetProcessDPIAware(void)
{
    return 1;
}

int GetCursorInfo(CURSORINFO *pci)
{
    Display *d;
    Window root, child;
    int x, y, wx, wy, ok = 0;
    unsigned mask;

    lock_x();
    d = get_query_dpy();
    if (d && pci && XQueryPointer(d, DefaultRootWindow(d), &root, &child, &x, &y, &wx, &wy, &mask)) {
        pci->flags = CURSOR_SHOWING;
        pci->hCursor = 0;
        pci->ptScreenPos.x = x;
        pci->ptScreenPos.y = y;
        ok = 1;
    }
    unlock_x();
    return ok;
}

int GetWindowInfo(Window hwnd, WINDOWINFO *pwi)
{
    Display *d;
    XWindowAttributes a;
    Window child;
    int x, y, bw, ok = 0;

    lock_x();
    d = get_query_dpy();
    if (d && hwnd && pwi && XGetWindowAttributes(d, hwnd, &a)
        && XTranslateCoordinates(d, hwnd, a.root, 0, 0, &x, &y, &child)) {
        bw = a.border_width;
        pwi->rcClient.left = x;
        pwi->rcClient.top = y;
        pwi->rcClient.right = x + a.width;
        pwi->rcClient.bottom = y + a.height;
        pwi->rcWindow.left = x - bw;
        pwi->rcWindow.top = y - bw;
        pwi->rcWindow.right = x + a.width + bw;
        pwi->rcWindow.bottom = y + a.height + bw;
        pwi->dwStyle = a.map_state == IsViewable ? WS_VISIBLE : 0;
        pwi->dwExStyle = 0;
        pwi->dwWindowStatus = 0;
        pwi->cxWindowBorders = bw;
        pwi->cyWindowBorders = bw;
        pwi->atomWindowType = 0;
        pwi->wCreatorVersion = 0;
        ok = 1;
    }
    unlock_x();
    return ok;
}

Window WindowFromPoint(POINT p)
{
    Display *d;
    Window root, parent, *children = NULL, found = 0;
    XWindowAttributes a;
    unsigned n = 0;
    int i;

    lock_x();
    d = get_query_dpy();
    if (d && XQueryTree(d, DefaultRootWindow(d), &root, &parent, &children, &n)) {
        /* Over no window the point is on the desktop, the root window, as Windows answers. */
        found = root;
        /* Children come bottom to top: look from the top down. */
        for (i = (int)n - 1; i >= 0 && found == root; i--) {
            if (!XGetWindowAttributes(d, children[i], &a) || a.map_state != IsViewable
                || a.class == InputOnly)
                continue;
            if (p.x >= a.x && p.x < a.x + a.width + 2 * a.border_width
                && p.y >= a.y && p.y < a.y + a.height + 2 * a.border_width)
                found = children[i];
        }
        if (children)
            XFree(children);
    }
    unlock_x();
    return found;
}

Window GetForegroundWindow(void)
{
    Display *d;
    Window focus = 0, top = 0;
    int revert;

    lock_x();
    d = get_query_dpy();
    if (d) {
        XGetInputFocus(d, &focus, &revert);
        if (focus != None && focus != PointerRoot)
            top = top_level_of(d, focus);
    }
    unlock_x();
    return top;
}

int InvalidateRect(Window hwnd, const RECT *rect, int erase)
{
    Display *d;
    XSetWindowAttributes sa;
    Window w;
    Screen *s;

    (void)erase;
    lock_x();
    d = get_query_dpy();
    if (d && !hwnd) {
        /* As xrefresh does: a window over the whole screen, shown and taken
           away, leaves every window below it to repaint. */
        s = DefaultScreenOfDisplay(d);
        sa.background_pixmap = None;
        sa.override_redirect = True;
        sa.backing_store = NotUseful;
        sa.save_under = False;
        w = XCreateWindow(d, RootWindowOfScreen(s), 0, 0, WidthOfScreen(s), HeightOfScreen(s), 0,
                          CopyFromParent, CopyFromParent, CopyFromParent,
                          CWBackPixmap | CWOverrideRedirect | CWBackingStore | CWSaveUnder, &sa);
        XMapWindow(d, w);
        XDestroyWindow(d, w);
        XFlush(d);
    } else if (d && !rect) {
        XClearArea(d, hwnd, 0, 0, 0, 0, True);
        XFlush(d);
    } else if (d && rect->right > rect->left && rect->bottom > rect->top) {
        XClearArea(d, hwnd, rect->left, rect->top, rect->right - rect->left,
                   rect->bottom - rect->top, True);
        XFlush(d);
    }
    unlock_x();
    return 1;
}

int UpdateWindow(Window hwnd)
{
    (void)hwnd;
    lock_x();
    if (query_dpy)
        XSync(query_dpy, False);
    unlock_x();
    return 1;
}

Cursor LoadCursorW(void *hInstance, unsigned long name)
{
    Display *d;
    Cursor c = 0;

    (void)hInstance;
    if ((unsigned)name != IDC_HAND)     /* the program passes a 32-bit Integer */
        return 0;
    lock_x();
    d = get_query_dpy();
    if (d && !hand_cursor) {
        hand_cursor = XCreateFontCursor(d, XC_hand2);
        XSync(d, False);                /* the program uses it on its own connection */
    }
    c = hand_cursor;
    unlock_x();
    return c;
}

/* ---- Hotkeys ---- */

static KeySym vk_to_keysym(unsigned vk)
{
    if (vk == VK_SNAPSHOT)
        return XK_Print;
    if (vk >= '0' && vk <= '9')
        return XK_0 + (vk - '0');
    if (vk >= 'A' && vk <= 'Z')
        return XK_a + (vk - 'A');
    if (vk >= VK_F1 && vk <= VK_F12)
        return XK_F1 + (vk - VK_F1);
    return NoSymbol;
}

static unsigned mods_to_x(unsigned mods)
{
    return (mods & MOD_ALT ? Mod1Mask : 0) | (mods & MOD_CONTROL ? ControlMask : 0)
         | (mods & MOD_SHIFT ? ShiftMask : 0) | (mods & MOD_WIN ? Mod4Mask : 0);
}

static void grab(const struct hotkey *k, int on)
{
    Window root = DefaultRootWindow(hotkey_dpy);
    unsigned i;

    for (i = 0; i < sizeof lock_variants / sizeof lock_variants[0]; i++) {
        if (on)
            XGrabKey(hotkey_dpy, k->code, k->xmods | lock_variants[i], root, False,
                     GrabModeAsync, GrabModeAsync);
        else
            XUngrabKey(hotkey_dpy, k->code, k->xmods | lock_variants[i], root);
    }
}

/* Post WM_HOTKEY to the window that registered k. Call with the lock held. */
static void post_hotkey(const struct hotkey *k)
{
    XEvent ev;

    memset(&ev, 0, sizeof ev);
    ev.xclient.type = ClientMessage;
    ev.xclient.window = k->hwnd;
    ev.xclient.message_type = post_atom;
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = (long)k->hwnd;
    ev.xclient.data.l[1] = WM_HOTKEY;
    ev.xclient.data.l[2] = k->id;
    ev.xclient.data.l[3] = (long)(k->mods | (k->vk << 16));
    XSendEvent(hotkey_dpy, k->hwnd, False, NoEventMask, &ev);
    XFlush(hotkey_dpy);
}

/* Waits for grabbed keys on the hotkey connection. The timeout also picks up
   events that a call on the program's thread read into the queue. */
static void *hotkey_thread(void *arg)
{
    struct pollfd pfd;
    XEvent ev;
    unsigned state;
    int i;

    (void)arg;
    pfd.fd = ConnectionNumber(hotkey_dpy);
    pfd.events = POLLIN;
    for (;;) {
        poll(&pfd, 1, 100);
        lock_x();
        while (XPending(hotkey_dpy)) {
            XNextEvent(hotkey_dpy, &ev);
            if (ev.type != KeyPress)
                continue;
            state = ev.xkey.state & (ShiftMask | ControlMask | Mod1Mask | Mod4Mask);
            for (i = 0; i < hotkey_count; i++)
                if (hotkeys[i].code == ev.xkey.keycode && hotkeys[i].xmods == state)
                    post_hotkey(&hotkeys[i]);
        }
        unlock_x();
    }
    return NULL;
}

/* Opens the hotkey connection and starts its thread once. Call with the lock held. */
static int start_hotkeys(void)
{
    pthread_t t;

    if (hotkey_dpy)
        return 1;
    hotkey_dpy = XOpenDisplay(NULL);
    if (!hotkey_dpy)
        return 0;
    post_atom = XInternAtom(hotkey_dpy, "_SWF_PostMessageAtom", False);
    if (pthread_create(&t, NULL, hotkey_thread, NULL) != 0) {
        XCloseDisplay(hotkey_dpy);
        hotkey_dpy = NULL;
        return 0;
    }
    pthread_detach(t);
    return 1;
}

static int find_hotkey(Window hwnd, int id)
{
    int i;

    for (i = 0; i < hotkey_count; i++)
        if (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id)
            return i;
    return -1;
}

int RegisterHotKey(Window hwnd, int id, unsigned fsModifiers, unsigned vk)
{
    struct hotkey k;
    KeySym sym = vk_to_keysym(vk);
    int i, ok = 0;

    if (sym == NoSymbol)
        return 0;
    lock_x();
    if (hotkey_count < MAX_HOTKEYS && find_hotkey(hwnd, id) < 0 && start_hotkeys()) {
        k.hwnd = hwnd;
        k.id = id;
        k.mods = fsModifiers & ~MOD_NOREPEAT;
        k.vk = vk;
        k.xmods = mods_to_x(k.mods);
        k.code = XKeysymToKeycode(hotkey_dpy, sym);
        ok = k.code != 0;
        /* The same keys held by another registration here are taken, as on Windows. */
        for (i = 0; ok && i < hotkey_count; i++)
            if (hotkeys[i].code == k.code && hotkeys[i].xmods == k.xmods)
                ok = 0;
        if (ok) {
            x_error = 0;
            grab(&k, 1);
            XSync(hotkey_dpy, False);
            if (x_error) {              /* BadAccess: another client holds the keys */
                grab(&k, 0);
                XSync(hotkey_dpy, False);
                ok = 0;
            } else {
                hotkeys[hotkey_count++] = k;
            }
        }
    }
    unlock_x();
    return ok;
}

int UnregisterHotKey(Window hwnd, int id)
{
    int i;

    lock_x();
    i = find_hotkey(hwnd, id);
    if (i >= 0) {
        grab(&hotkeys[i], 0);
        XSync(hotkey_dpy, False);
        hotkeys[i] = hotkeys[--hotkey_count];
    }
    unlock_x();
    return i >= 0;
}

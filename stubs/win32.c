/* Stand-in for the Windows functions that Tellavel calls through DllImport: user32, gdi32 and
 * kernel32 do not exist under Mono on Linux. Built as libuser32.so, libgdi32.so and
 * libkernel32.so beside Tellavel.exe, each holding every function below, which work on the
 * running X display: a window handle is an X window id, as Mono's Control.Handle is, and a
 * bitmap handle is a libgdiplus bitmap, which Mono's Image.FromHbitmap copies. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/keysym.h>
#include <X11/extensions/Xcomposite.h>
#include <pthread.h>
#include <stdlib.h>
#include <string.h>

typedef struct { int left, top, right, bottom; } RECT;
/* A window's DC names its window; a memory DC holds the selected bitmap. */
typedef struct { Window window; void *bitmap; } DC;

extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipBitmapSetPixel(void *bitmap, int x, int y, unsigned argb);
extern int GdipDisposeImage(void *image);
#define PixelFormat32bppRGB 0x00022009
#define SRCCOPY 0xCC0020
#define WM_HOTKEY 0x312

static Display *display(void)
{
    static Display *d;
    if (!d) {
        XInitThreads();
        d = XOpenDisplay(NULL);
        /* Windows composes each window from a copy of its own, and so does the server from now
         * on: what the capture window uncovers shows at once, before it is repainted. */
        XCompositeRedirectSubwindows(d, DefaultRootWindow(d), CompositeRedirectAutomatic);
        XSync(d, False);
    }
    return d;
}

Window GetDesktopWindow(void) { return DefaultRootWindow(display()); }

Window GetForegroundWindow(void)
{
    Window focus;
    int revert;
    XGetInputFocus(display(), &focus, &revert);
    return focus == None || focus == PointerRoot ? GetDesktopWindow() : focus;
}

void *GetWindowDC(Window window)
{
    DC *dc = calloc(1, sizeof(DC));
    dc->window = window;
    return dc;
}

int ReleaseDC(Window window, void *dc) { free(dc); return 1; }

int GetWindowRect(Window window, RECT *rect)
{
    XWindowAttributes attributes;
    Window child;
    if (!XGetWindowAttributes(display(), window, &attributes))
        return 0;
    XTranslateCoordinates(display(), window, GetDesktopWindow(), 0, 0, &rect->left, &rect->top, &child);
    rect->right = rect->left + attributes.width;
    rect->bottom = rect->top + attributes.height;
    return 1;
}

void *CreateCompatibleDC(void *dc) { return calloc(1, sizeof(DC)); }

int DeleteDC(void *dc) { free(dc); return 1; }

void *CreateCompatibleBitmap(void *dc, int width, int height)
{
    void *bitmap = NULL;
    if (width <= 0 || height <= 0)
        width = height = 1;
    GdipCreateBitmapFromScan0(width, height, 0, PixelFormat32bppRGB, NULL, &bitmap);
    return bitmap;
}

void *SelectObject(void *dc, void *bitmap)
{
    void *old = ((DC *)dc)->bitmap;
    ((DC *)dc)->bitmap = bitmap;
    return old;
}

int DeleteObject(void *bitmap) { return GdipDisposeImage(bitmap) == 0; }

/* Copies what the screen shows at the source window's (xSrc, ySrc) into the destination DC's
 * bitmap; the part of the area that lies off the screen stays black. */
int BitBlt(void *dest, int xDest, int yDest, int width, int height, void *src, int xSrc, int ySrc, int rop)
{
    Display *d = display();
    Window root = GetDesktopWindow(), child;
    int x, y, left, top, right, bottom;
    XImage *image;
    void *bitmap = ((DC *)dest)->bitmap;
    if (rop != SRCCOPY || !bitmap)
        return 0;
    XTranslateCoordinates(d, ((DC *)src)->window, root, xSrc, ySrc, &x, &y, &child);
    left = x < 0 ? 0 : x;
    top = y < 0 ? 0 : y;
    right = x + width < DisplayWidth(d, 0) ? x + width : DisplayWidth(d, 0);
    bottom = y + height < DisplayHeight(d, 0) ? y + height : DisplayHeight(d, 0);
    if (right <= left || bottom <= top)
        return 1;
    image = XGetImage(d, root, left, top, right - left, bottom - top, AllPlanes, ZPixmap);
    if (!image)
        return 0;
    for (int row = 0; row < bottom - top; row++)
        for (int column = 0; column < right - left; column++)
            GdipBitmapSetPixel(bitmap, xDest + left - x + column, yDest + top - y + row,
                               0xFF000000 | XGetPixel(image, column, row));
    XDestroyImage(image);
    return 1;
}

/* Hotkeys: the keys are grabbed on the root window through a connection of their own, whose
 * thread posts WM_HOTKEY to the registering window the way Mono's own PostMessage does. */
#define MOD_ALT 1
#define MOD_CONTROL 2
#define MOD_SHIFT 4
#define MOD_WIN 8
typedef struct { Window window; int id, modifiers, key; KeyCode code; unsigned mask; } Hotkey;
static Hotkey hotkeys[64];
static int hotkey_count;
static Display *hotkey_display;
static pthread_mutex_t hotkey_lock = PTHREAD_MUTEX_INITIALIZER;
/* A grab holds with Caps Lock and Num Lock on or off. */
static const unsigned lock_masks[] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

static void *hotkey_loop(void *unused)
{
    Atom post = XInternAtom(hotkey_display, "_SWF_PostMessageAtom", False);
    for (;;) {
        XEvent event;
        XNextEvent(hotkey_display, &event);
        if (event.type != KeyPress)
            continue;
        pthread_mutex_lock(&hotkey_lock);
        for (int i = 0; i < hotkey_count; i++) {
            Hotkey *h = &hotkeys[i];
            if (h->code != event.xkey.keycode || h->mask != (event.xkey.state & ~(LockMask | Mod2Mask)))
                continue;
            XEvent message = { 0 };
            message.xclient.type = ClientMessage;
            message.xclient.window = h->window;
            message.xclient.message_type = post;
            message.xclient.format = 32;
            message.xclient.data.l[0] = h->window;
            message.xclient.data.l[1] = WM_HOTKEY;
            message.xclient.data.l[2] = h->id;
            message.xclient.data.l[3] = (h->key << 16) | h->modifiers;
            XSendEvent(hotkey_display, h->window, False, 0, &message);
        }
        pthread_mutex_unlock(&hotkey_lock);
        XFlush(hotkey_display);
    }
    return NULL;
}

static void grab(Hotkey *h, int on)
{
    Window root = DefaultRootWindow(hotkey_display);
    for (int i = 0; i < 4; i++)
        if (on)
            XGrabKey(hotkey_display, h->code, h->mask | lock_masks[i], root, True, GrabModeAsync, GrabModeAsync);
        else
            XUngrabKey(hotkey_display, h->code, h->mask | lock_masks[i], root);
    XSync(hotkey_display, False);
}

/* Keys: letters, digits and F1 to F12, by their Windows virtual-key codes. */
int RegisterHotKey(Window window, int id, int modifiers, int key)
{
    KeySym symbol;
    pthread_t thread;
    if (key >= 'A' && key <= 'Z')
        symbol = XK_a + key - 'A';
    else if (key >= '0' && key <= '9')
        symbol = XK_0 + key - '0';
    else if (key >= 0x70 && key <= 0x7B)
        symbol = XK_F1 + key - 0x70;
    else
        return 0;
    if (!hotkey_display) {
        display(); /* at the program's start: from now on the server keeps copies of windows */
        if (!(hotkey_display = XOpenDisplay(NULL)))
            return 0;
        pthread_create(&thread, NULL, hotkey_loop, NULL);
    }
    KeyCode code = XKeysymToKeycode(hotkey_display, symbol);
    unsigned mask = (modifiers & MOD_ALT ? Mod1Mask : 0) | (modifiers & MOD_CONTROL ? ControlMask : 0)
                  | (modifiers & MOD_SHIFT ? ShiftMask : 0) | (modifiers & MOD_WIN ? Mod4Mask : 0);
    pthread_mutex_lock(&hotkey_lock);
    /* As on Windows, keys that a hotkey already has cannot be registered again. */
    int taken = hotkey_count == 64;
    for (int i = 0; i < hotkey_count; i++)
        taken |= hotkeys[i].code == code && hotkeys[i].mask == mask;
    if (taken) {
        pthread_mutex_unlock(&hotkey_lock);
        return 0;
    }
    Hotkey *h = &hotkeys[hotkey_count++];
    *h = (Hotkey){ window, id, modifiers, key, code, mask };
    pthread_mutex_unlock(&hotkey_lock);
    grab(h, 1);
    return 1;
}

int UnregisterHotKey(Window window, int id)
{
    pthread_mutex_lock(&hotkey_lock);
    for (int i = 0; i < hotkey_count; i++)
        if (hotkeys[i].window == window && hotkeys[i].id == id) {
            grab(&hotkeys[i], 0);
            hotkeys[i] = hotkeys[--hotkey_count];
            pthread_mutex_unlock(&hotkey_lock);
            return 1;
        }
    pthread_mutex_unlock(&hotkey_lock);
    return 0;
}

/* Atoms: the same string gives the same atom, from 0xC000 up as Windows numbers string atoms. */
static char *atoms[0x3FFF];
static int atom_count;

unsigned short GlobalAddAtom(const char *name)
{
    for (int i = 0; i < atom_count; i++)
        if (strcmp(atoms[i], name) == 0)
            return 0xC000 + i;
    if (atom_count == 0x3FFF)
        return 0;
    atoms[atom_count] = strdup(name);
    return 0xC000 + atom_count++;
}

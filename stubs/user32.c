/* Stand-in for Windows' user32.dll, built as libuser32.so for Mono on an X display: only the four
   functions that frmCapture calls (GetForegroundWindow, GetWindowRect, GetWindowDC, ReleaseDC).
   A DC here is a libgdiplus graphics, which Mono's gdi32 mapping (libgdiplus's BitBlt) copies from. */
#include <X11/Xlib.h>

typedef struct { int left, top, right, bottom; } RECT;
extern int GdipCreateFromXDrawable_linux(Drawable drawable, Display *display, void **graphics);
extern int GdipDeleteGraphics(void *graphics);

static Display *display;
static Pixmap pixmap;   /* the window's copy behind the DC handed out last */

static Display *open_display(void)
{
    if (display == NULL)
        display = XOpenDisplay(NULL);
    return display;
}

/* The window with the input focus; the root window where none has it. */
void *GetForegroundWindow(void)
{
    Window window;
    int revert;
    XGetInputFocus(open_display(), &window, &revert);
    if (window == None || window == PointerRoot)
        window = DefaultRootWindow(display);
    return (void *)window;
}

/* The window's rectangle in screen coordinates. */
int GetWindowRect(void *hwnd, RECT *rect)
{
    XWindowAttributes attributes;
    Window child;
    XGetWindowAttributes(open_display(), (Window)hwnd, &attributes);
    XTranslateCoordinates(display, (Window)hwnd, DefaultRootWindow(display), 0, 0,
                          &rect->left, &rect->top, &child);
    rect->right = rect->left + attributes.width;
    rect->bottom = rect->top + attributes.height;
    return 1;
}

/* Copies the window, its child windows (the controls) included, into a pixmap and hands back a
   libgdiplus graphics on it. */
void *GetWindowDC(void *hwnd)
{
    XWindowAttributes attributes;
    XGCValues values;
    GC gc;
    void *graphics = NULL;
    XGetWindowAttributes(open_display(), (Window)hwnd, &attributes);
    pixmap = XCreatePixmap(display, (Window)hwnd, attributes.width, attributes.height, attributes.depth);
    values.subwindow_mode = IncludeInferiors;
    gc = XCreateGC(display, pixmap, GCSubwindowMode, &values);
    XCopyArea(display, (Window)hwnd, pixmap, gc, 0, 0, attributes.width, attributes.height, 0, 0);
    XFreeGC(display, gc);
    XSync(display, False);
    GdipCreateFromXDrawable_linux(pixmap, display, &graphics);
    return graphics;
}

int ReleaseDC(void *hwnd, void *hdc)
{
    GdipDeleteGraphics(hdc);
    XFreePixmap(display, pixmap);
    return 1;
}

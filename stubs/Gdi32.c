/* Stand-in for the Windows DLL Gdi32.dll, for running under Mono: the screen device context
   that Main.vb calls, drawn on the X display through Xlib. Built as libGdi32.so. */
#include <stdint.h>
#include <stdlib.h>
#include <strings.h>
#include <X11/Xlib.h>

typedef struct {
    Display *display;
    Window root;
    GC gc;
} ScreenDC;

/* Opens the display and returns a device context for its whole screen, or 0 when the driver
   named is not "DISPLAY". */
void *CreateDC(const char *driverName, const char *deviceName, const char *output, void *initData)
{
    if (driverName == NULL || strcasecmp(driverName, "DISPLAY") != 0)
        return NULL;
    Display *display = XOpenDisplay(NULL);
    if (display == NULL)
        return NULL;
    ScreenDC *dc = malloc(sizeof(ScreenDC));
    dc->display = display;
    dc->root = DefaultRootWindow(display);
    dc->gc = XCreateGC(display, dc->root, 0, NULL);
    XSetSubwindowMode(display, dc->gc, IncludeInferiors);
    return dc;
}

/* Paints one screen pixel over whatever windows are there, on a 24-bit TrueColor screen; the
   COLORREF holds red in its low byte, then green, then blue. Returns the colour set, or -1
   without a device context. */
int32_t SetPixel(ScreenDC *dc, int32_t x, int32_t y, uint32_t color)
{
    if (dc == NULL)
        return -1;
    unsigned long pixel = ((color & 0xFF) << 16) | (color & 0xFF00) | ((color >> 16) & 0xFF);
    XSetForeground(dc->display, dc->gc, pixel);
    XDrawPoint(dc->display, dc->root, dc->gc, x, y);
    XFlush(dc->display);
    return (int32_t)(color & 0xFFFFFF);
}

int32_t DeleteDC(ScreenDC *dc)
{
    if (dc == NULL)
        return 0;
    XFreeGC(dc->display, dc->gc);
    XCloseDisplay(dc->display);
    free(dc);
    return 1;
}

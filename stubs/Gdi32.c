/* Stand-in for the Windows DLL Gdi32.dll, for running under Mono: the screen device context
   that Main.vb calls, drawn on the X display through Xlib. Built as libGdi32.so. */
#include <stdint.h>
#include <stdlib.h>
#include <X11/Xlib.h>

typedef struct {
    Display *display;
    Window root;
    GC gc;
    Visual *visual;
} ScreenDC;

/* Opens the display and returns a device context for its whole screen, or 0. */
void *CreateDC(const char *driverName, const char *deviceName, const char *output, void *initData)
{
    Display *display = XOpenDisplay(NULL);
    if (display == NULL)
        return NULL;
    ScreenDC *dc = malloc(sizeof(ScreenDC));
    dc->display = display;
    dc->root = DefaultRootWindow(display);
    dc->visual = DefaultVisual(display, DefaultScreen(display));
    dc->gc = XCreateGC(display, dc->root, 0, NULL);
    XSetSubwindowMode(display, dc->gc, IncludeInferiors);
    return dc;
}

/* Scales an 8-bit channel into the bits of a TrueColor visual's mask. */
static unsigned long channel(unsigned int value, unsigned long mask)
{
    int shift = 0, bits = 0;
    while (mask && !(mask & 1)) { mask >>= 1; shift++; }
    while (mask & 1) { mask >>= 1; bits++; }
    return (unsigned long)(bits >= 8 ? value << (bits - 8) : value >> (8 - bits)) << shift;
}

/* Paints one screen pixel over whatever windows are there; the COLORREF holds red in its
   low byte, then green, then blue. Returns the colour set, or -1. */
int32_t SetPixel(ScreenDC *dc, int32_t x, int32_t y, uint32_t color)
{
    if (dc == NULL)
        return -1;
    unsigned long pixel = channel(color & 0xFF, dc->visual->red_mask)
        | channel((color >> 8) & 0xFF, dc->visual->green_mask)
        | channel((color >> 16) & 0xFF, dc->visual->blue_mask);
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

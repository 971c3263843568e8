/* Stand-in for the Windows DLL user32.dll, for running under Mono: the two window calls that
   Main.vb makes. Mono gives every process a window handle of 0, so the placement reported is
   the X screen itself, as for a full-screen game. Built as libuser32.so. */
#include <stdint.h>
#include <X11/Xlib.h>

typedef struct { int32_t x, y; } POINT;
typedef struct { int32_t left, top, right, bottom; } RECT;
typedef struct {
    uint32_t length, flags, showCmd;
    POINT minPosition, maxPosition;
    RECT normalPosition;
} WINDOWPLACEMENT;

#define SW_SHOWNORMAL 1

int32_t ShowWindow(void *hwnd, int32_t cmdShow)
{
    return 1;
}

/* Fills rcNormalPosition with the root window's edges and showCmd with SW_SHOWNORMAL. */
int32_t GetWindowPlacement(void *hwnd, WINDOWPLACEMENT *placement)
{
    static Display *display;
    Window root;
    int x, y;
    unsigned int width, height, border, depth;
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    XGetGeometry(display, DefaultRootWindow(display), &root, &x, &y, &width, &height, &border, &depth);
    placement->flags = 0;
    placement->showCmd = SW_SHOWNORMAL;
    placement->normalPosition.left = x;
    placement->normalPosition.top = y;
    placement->normalPosition.right = x + (int32_t)width;
    placement->normalPosition.bottom = y + (int32_t)height;
    return 1;
}

/* Stand-in for the one gdi32.dll entry the program calls (GetDeviceCaps, used by Form1.GetDPI).
 * Mono has no gdi32; the program's .exe.config maps gdi32.dll to this library. It answers the
 * four values GetDPI asks for from the real X display: its size in millimetres and in pixels.
 * The device context handle is not used. */
#include <X11/Xlib.h>

#define HORZSIZE 4
#define VERTSIZE 6
#define HORZRES 8
#define VERTRES 10

int GetDeviceCaps(void *hdc, int index)
{
    Display *d = XOpenDisplay(NULL);
    int s, v = 0;
    (void)hdc;
    if (d == NULL)
        return 0;
    s = DefaultScreen(d);
    switch (index) {
    case HORZSIZE: v = DisplayWidthMM(d, s); break;
    case VERTSIZE: v = DisplayHeightMM(d, s); break;
    case HORZRES: v = DisplayWidth(d, s); break;
    case VERTRES: v = DisplayHeight(d, s); break;
    }
    XCloseDisplay(d);
    return v;
}

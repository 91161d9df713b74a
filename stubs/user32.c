/* Stand-in for Windows' user32.dll, which these machines lack: only SystemParametersInfoA,
 * which Form1 calls with SPI_GETWORKAREA. The work area is the X display's size (no taskbar
 * under Xvfb). Mono looks Lib "user32.dll" up as libuser32.dll.so on LD_LIBRARY_PATH. */
#include <X11/Xlib.h>

#define SPI_GETWORKAREA 48

typedef struct { int Left, Top, Right, Bottom; } RECT;

int SystemParametersInfoA(int uAction, int uParam, RECT *lpvParam, int fuWinIni)
{
    Display *dpy;
    (void)uParam;
    (void)fuWinIni;
    if (uAction != SPI_GETWORKAREA || lpvParam == 0)
        return 0;
    dpy = XOpenDisplay(0);
    if (dpy == 0)
        return 0;
    lpvParam->Left = 0;
    lpvParam->Top = 0;
    lpvParam->Right = DisplayWidth(dpy, DefaultScreen(dpy));
    lpvParam->Bottom = DisplayHeight(dpy, DefaultScreen(dpy));
    XCloseDisplay(dpy);
    return 1;
}

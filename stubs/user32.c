/* Stand-in for the two user32.dll functions that the program declares (frmMain.BringWindowToTop,
   clsIE.GetAsyncKeyState), built as libuser32.so beside the program, where Mono finds it. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

/* Nonzero while the key of a virtual-key code is held on the X display: 16 Shift, 17 Control,
   18 Alt, the codes that the Options dialog saves. Any other code gives 0. */
short GetAsyncKeyState(int vk)
{
    KeySym left, right;
    switch (vk) {
    case 16: left = XK_Shift_L; right = XK_Shift_R; break;
    case 17: left = XK_Control_L; right = XK_Control_R; break;
    case 18: left = XK_Alt_L; right = XK_Alt_R; break;
    default: return 0;
    }
    Display *display = XOpenDisplay(NULL);
    if (display == NULL)
        return 0;
    char keys[32];
    XQueryKeymap(display, keys);
    KeyCode codes[2] = { XKeysymToKeycode(display, left), XKeysymToKeycode(display, right) };
    int held = 0;
    for (int i = 0; i < 2; i++)
        if (codes[i] != 0 && (keys[codes[i] / 8] & (1 << (codes[i] % 8))))
            held = 1;
    XCloseDisplay(display);
    return held ? (short)0x8000 : 0;
}

/* The stand-in browser has no window to raise. */
int BringWindowToTop(void *hwnd)
{
    (void)hwnd;
    return 0;
}

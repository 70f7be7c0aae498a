/* Stands in for GetAsyncKeyState of the Windows DLL user32, which Form6 calls to see whether
   Shift or Ctrl is held. Answers from the X server's keyboard state: 0x8000 when the key is
   down, 0 otherwise or when there is no display. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

static Display *display;

static int down(const char *keys, KeySym sym)
{
    KeyCode code = XKeysymToKeycode(display, sym);
    return code != 0 && (keys[code / 8] & (1 << (code % 8)));
}

short GetAsyncKeyState(int vKey)
{
    char keys[32];
    int d = 0;

    if (!display)
        display = XOpenDisplay(NULL);
    if (!display)
        return 0;
    XQueryKeymap(display, keys);
    switch (vKey) {
    case 0x10: d = down(keys, XK_Shift_L) || down(keys, XK_Shift_R); break;     /* VK_SHIFT */
    case 0x11: d = down(keys, XK_Control_L) || down(keys, XK_Control_R); break; /* VK_CONTROL */
    case 0xA0: d = down(keys, XK_Shift_L); break;                               /* VK_LSHIFT */
    case 0xA1: d = down(keys, XK_Shift_R); break;                               /* VK_RSHIFT */
    case 0xA2: d = down(keys, XK_Control_L); break;                             /* VK_LCONTROL */
    case 0xA3: d = down(keys, XK_Control_R); break;                             /* VK_RCONTROL */
    }
    return d ? (short)0x8000 : 0;
}

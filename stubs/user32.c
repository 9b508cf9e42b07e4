/* Stand-in for the one function of the Windows DLL user32 that the panel calls:
   GetAsyncKeyState, polled by Form2's Timer1_Tick for Escape and the right mouse button.
   Built as libuser32.so beside the exe, where Mono looks for "user32". It answers from the
   X display's real state: nonzero while the key or button is down, 0 otherwise. */
#include <X11/Xlib.h>
#include <X11/keysym.h>

#define VK_RBUTTON 0x02
#define VK_ESCAPE 0x1B

int GetAsyncKeyState(long long vKey)
{
    static Display *display;
    char keys[32];
    Window root, child;
    int rootX, rootY, winX, winY;
    unsigned int mask;
    KeyCode code;

    if (!display && !(display = XOpenDisplay(NULL)))
        return 0;
    if (vKey == VK_ESCAPE) {
        code = XKeysymToKeycode(display, XK_Escape);
        XQueryKeymap(display, keys);
        return code && (keys[code / 8] & (1 << (code % 8))) ? 0x8000 : 0;
    }
    if (vKey == VK_RBUTTON) {
        XQueryPointer(display, DefaultRootWindow(display), &root, &child,
                      &rootX, &rootY, &winX, &winY, &mask);
        return mask & Button3Mask ? 0x8000 : 0;
    }
    return 0;
}

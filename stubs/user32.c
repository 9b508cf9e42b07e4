/* Stand-in for the one function of the Windows DLL user32 that the panel calls:
   GetAsyncKeyState, polled by Form2's Timer1_Tick for Escape and the right mouse button.
   Built as libuser32.so beside the exe, where Mono looks for "user32". It answers from the
   X display's real state: 0x8000 while the key or button is down (XQueryKeymap, XQueryPointer),
   and 1 when it was pressed since the previous call (XInput2 raw events), as on Windows, so a
   press shorter than the timer's interval still counts; 0 otherwise. Presses made while nobody
   polled for a second or more (the panel closed) are dropped rather than kept for the next call. */
#include <time.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XInput2.h>

#define VK_RBUTTON 0x02
#define VK_ESCAPE 0x1B

static Display *display;
static int xinput;
static int escapePressed, rbuttonPressed;

static int Open(void)
{
    int event, error, major = 2, minor = 0;
    unsigned char bits[XIMaskLen(XI_LASTEVENT)] = {0};
    XIEventMask mask = {XIAllMasterDevices, sizeof bits, bits};

    if (!(display = XOpenDisplay(NULL)))
        return 0;
    if (XQueryExtension(display, "XInputExtension", &xinput, &event, &error)
        && XIQueryVersion(display, &major, &minor) == Success) {
        XISetMask(bits, XI_RawKeyPress);
        XISetMask(bits, XI_RawButtonPress);
        XISelectEvents(display, DefaultRootWindow(display), &mask, 1);
    }
    return 1;
}

static void NotePresses(KeyCode escape)
{
    static struct timespec last;
    struct timespec now;
    int fresh;
    XEvent e;

    clock_gettime(CLOCK_MONOTONIC, &now);
    fresh = (now.tv_sec - last.tv_sec) * 1000 + (now.tv_nsec - last.tv_nsec) / 1000000 < 1000;
    last = now;
    while (XPending(display)) {
        XNextEvent(display, &e);
        if (fresh && e.xcookie.type == GenericEvent && e.xcookie.extension == xinput
            && XGetEventData(display, &e.xcookie)) {
            XIRawEvent *raw = e.xcookie.data;
            if (e.xcookie.evtype == XI_RawKeyPress && raw->detail == escape)
                escapePressed = 1;
            if (e.xcookie.evtype == XI_RawButtonPress && raw->detail == Button3)
                rbuttonPressed = 1;
            XFreeEventData(display, &e.xcookie);
        }
    }
}

int GetAsyncKeyState(int vKey)
{
    char keys[32];
    Window root, child;
    int rootX, rootY, winX, winY, pressed;
    unsigned int mask;
    KeyCode code;

    if (!display && !Open())
        return 0;
    code = XKeysymToKeycode(display, XK_Escape);
    NotePresses(code);
    if (vKey == VK_ESCAPE) {
        XQueryKeymap(display, keys);
        pressed = escapePressed;
        escapePressed = 0;
        return (code && (keys[code / 8] & (1 << (code % 8))) ? 0x8000 : 0) | pressed;
    }
    if (vKey == VK_RBUTTON) {
        XQueryPointer(display, DefaultRootWindow(display), &root, &child,
                      &rootX, &rootY, &winX, &winY, &mask);
        pressed = rbuttonPressed;
        rbuttonPressed = 0;
        return (mask & Button3Mask ? 0x8000 : 0) | pressed;
    }
    return 0;
}

/* Stand-in for Windows' user32.dll on Linux, built into libuser32.so beside the program: the
   keyboard is the X server in DISPLAY. keybd_event types one of the four lock keys the program
   sends through XTest; GetKeyState gives a key's toggle bit, flipped on each press of that key the
   server reports (XInput2 raw key presses, from the program or from outside); CapsLock and NumLock
   start from the server's indicators. */
#include <X11/Xlib.h>
#include <X11/XKBlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>
#include <X11/extensions/XInput2.h>

#define KEYEVENTF_KEYUP 0x2

static Display *display;
static int xi_opcode;
static short toggled[256];

static KeySym keysym_of(int vk)
{
    switch (vk) {
    case 0x90: return XK_Num_Lock;
    case 0x14: return XK_Caps_Lock;
    case 0x91: return XK_Scroll_Lock;
    case 0x2D: return XK_Insert;
    }
    return NoSymbol;
}

static short indicator(const char *name)
{
    Bool on = False;
    XkbGetNamedIndicator(display, XInternAtom(display, name, False), NULL, &on, NULL, NULL);
    return on ? 1 : 0;
}

static int open_display(void)
{
    int event, error, major = 2, minor = 2;
    unsigned char bits[XIMaskLen(XI_LASTEVENT)] = {0};
    XIEventMask mask = {XIAllMasterDevices, sizeof bits, bits};

    if (display) return 1;
    display = XOpenDisplay(NULL);
    if (!display) return 0;
    XQueryExtension(display, "XInputExtension", &xi_opcode, &event, &error);
    XIQueryVersion(display, &major, &minor);
    XISetMask(bits, XI_RawKeyPress);
    XISelectEvents(display, DefaultRootWindow(display), &mask, 1);
    toggled[XKeysymToKeycode(display, XK_Caps_Lock)] = indicator("Caps Lock");
    toggled[XKeysymToKeycode(display, XK_Num_Lock)] = indicator("Num Lock");
    XSync(display, False);
    return 1;
}

/* Takes in every key press the server has reported by now. */
static void follow_presses(void)
{
    XEvent ev;

    XSync(display, False);
    while (XPending(display)) {
        XNextEvent(display, &ev);
        if (ev.xcookie.type == GenericEvent && ev.xcookie.extension == xi_opcode
            && XGetEventData(display, &ev.xcookie)) {
            XIRawEvent *raw = ev.xcookie.data;
            if (ev.xcookie.evtype == XI_RawKeyPress && !(raw->flags & XIKeyRepeat))
                toggled[raw->detail & 0xff] ^= 1;
            XFreeEventData(display, &ev.xcookie);
        }
    }
}

void keybd_event(unsigned char vk, unsigned char scan, int flags, int extra)
{
    KeySym sym = keysym_of(vk);

    if (sym == NoSymbol || !open_display()) return;
    XTestFakeKeyEvent(display, XKeysymToKeycode(display, sym), !(flags & KEYEVENTF_KEYUP), CurrentTime);
    XSync(display, False);
}

short GetKeyState(int vk)
{
    KeySym sym = keysym_of(vk);

    if (sym == NoSymbol || !open_display()) return 0;
    follow_presses();
    return toggled[XKeysymToKeycode(display, sym)];
}

/* Stand-in for Windows' user32.dll under Mono on Linux (built as libuser32.so, which Mono loads for
 * Lib "user32.dll"). It holds only the functions that the program calls, with the signatures of its
 * Declare and DllImport statements. Key presses (keybd_event) and wheel turns (SendInput) go to the
 * X server through its XTEST extension, so they reach the focused window as typed keys do; the
 * desktop's rectangle is the X screen's. Hot keys, scroll bars and window styles get a plain answer
 * that lets the code go on: no hot key is ever reported, no scroll bar is known. */
#include <stdint.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>

static Display *display(void)
{
    static Display *dpy;
    if (!dpy) dpy = XOpenDisplay(NULL);
    return dpy;
}

/* FormScale registers F2..F11 as system-wide hot keys; there is no such service here. */
int RegisterHotKey(void *hwnd, int id, int modifiers, int vk) { return 1; }
int UnregisterHotKey(void *hwnd, int id) { return 1; }

/* xListView: no native scroll bar is known, so GetScrollInfo fails and the rest answer 0. */
int GetScrollPos(void *hwnd, int bar) { return 0; }
int GetScrollInfo(void *hwnd, int bar, void *info) { return 0; }
int GetWindowLongA(void *hwnd, int index) { return 0; }

/* Windows shows the cursor while the display counter is 0 or more. */
int ShowCursor(int show)
{
    static int counter;
    return show ? ++counter : --counter;
}

/* Windows virtual-key code to the key that gives it on a US keyboard. */
static KeySym keysym_of(int vk)
{
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    switch (vk) {
    case 0x08: return XK_BackSpace;
    case 0x09: return XK_Tab;
    case 0x0D: return XK_Return;
    case 0x10: return XK_Shift_L;
    case 0x11: return XK_Control_L;
    case 0x12: return XK_Alt_L;
    case 0x14: return XK_Caps_Lock;
    case 0x1B: return XK_Escape;
    case 0x20: return XK_space;
    case 0x6B: return XK_KP_Add;
    case 0xBA: return XK_semicolon;
    case 0xBB: return XK_equal;
    case 0xBC: return XK_comma;
    case 0xBD: return XK_minus;
    case 0xBE: return XK_period;
    case 0xBF: return XK_slash;
    case 0xC0: return XK_grave;
    case 0xDB: return XK_bracketleft;
    case 0xDC: return XK_backslash;
    case 0xDD: return XK_bracketright;
    case 0xDE: return XK_apostrophe;
    }
    return NoSymbol;
}

#define KEYEVENTF_KEYUP 0x2

int keybd_event(int vk, int scan, int flags, int extra)
{
    Display *dpy = display();
    KeyCode code;
    if (!dpy || keysym_of(vk) == NoSymbol || !(code = XKeysymToKeycode(dpy, keysym_of(vk)))) return 0;
    XTestFakeKeyEvent(dpy, code, !(flags & KEYEVENTF_KEYUP), CurrentTime);
    XFlush(dpy);
    return 1;
}

/* The INPUT structure as Windows lays it out; only mouse input is sent by the program. */
typedef struct {
    int32_t dx, dy;
    uint32_t mouseData, dwFlags, time;
    uintptr_t dwExtraInfo;
} MOUSEINPUT;
typedef struct {
    uint32_t type;
    union { MOUSEINPUT mi; uint8_t other[32]; } u;
} INPUT;

#define INPUT_MOUSE 0
#define MOUSEEVENTF_WHEEL 0x0800
#define WHEEL_DELTA 120

/* A wheel turn of n notches is n presses of X button 4 (forward, up) or 5 (back, down). */
unsigned int SendInput(unsigned int count, INPUT *inputs, int size)
{
    Display *dpy = display();
    unsigned int sent = 0;
    if (!dpy || size != sizeof(INPUT)) return 0;
    for (; sent < count; sent++) {
        const INPUT *in = &inputs[sent];
        if (in->type != INPUT_MOUSE || !(in->u.mi.dwFlags & MOUSEEVENTF_WHEEL)) break;
        int notches = (int32_t)in->u.mi.mouseData / WHEEL_DELTA;
        unsigned int button = notches > 0 ? 4 : 5;
        for (int i = notches > 0 ? notches : -notches; i > 0; i--) {
            XTestFakeButtonEvent(dpy, button, True, CurrentTime);
            XTestFakeButtonEvent(dpy, button, False, CurrentTime);
        }
    }
    XFlush(dpy);
    return sent;
}

/* The desktop is the X server's root window, as wide and high as the screen. */
void *GetDesktopWindow(void)
{
    Display *dpy = display();
    return dpy ? (void *)DefaultRootWindow(dpy) : NULL;
}

typedef struct { int32_t left, top, right, bottom; } RECT;

int GetWindowRect(void *hwnd, RECT *rect)
{
    Display *dpy = display();
    if (!dpy || hwnd != GetDesktopWindow()) return 0;
    rect->left = rect->top = 0;
    rect->right = DisplayWidth(dpy, DefaultScreen(dpy));
    rect->bottom = DisplayHeight(dpy, DefaultScreen(dpy));
    return 1;
}

/* There are no device contexts here: the window's handle stands for its own. */
void *GetWindowDC(void *hwnd) { return hwnd; }
int ReleaseDC(void *hwnd, void *hdc) { return 1; }

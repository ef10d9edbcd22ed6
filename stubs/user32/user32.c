/* Stand-in for the user32.dll functions that recappln declares, for Mono on X11 (built into
 * libuser32.so beside the exe). Windows are X windows: the active and foreground window is the X
 * input focus. keybd_event presses or releases the key of a Windows virtual-key code through
 * XTest. An X window has no Win32 menu: GetMenu answers 0, and the menu calls answer as Win32 does
 * for a handle that is no menu. */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>

static Display *display(void)
{
    static Display *d;
    if (!d)
        d = XOpenDisplay(NULL);
    return d;
}

long GetActiveWindow(void)
{
    Window focus = 0;
    int revert;
    if (display())
        XGetInputFocus(display(), &focus, &revert);
    return (long)focus;
}

void *GetForegroundWindow(void)
{
    return (void *)GetActiveWindow();
}

long SetForegroundWindow(long hwnd)
{
    if (!display() || hwnd <= PointerRoot)
        return 0;
    XRaiseWindow(display(), (Window)hwnd);
    XSetInputFocus(display(), (Window)hwnd, RevertToParent, CurrentTime);
    XFlush(display());
    return 1;
}

/* The Windows virtual-key code's X keysym, or NoSymbol. */
static KeySym keysym_of(unsigned char vk)
{
    static const struct { unsigned char vk; KeySym sym; } keys[] = {
        {0x08, XK_BackSpace}, {0x09, XK_Tab}, {0x0D, XK_Return}, {0x10, XK_Shift_L},
        {0x11, XK_Control_L}, {0x12, XK_Alt_L}, {0x13, XK_Pause}, {0x14, XK_Caps_Lock},
        {0x1B, XK_Escape}, {0x20, XK_space}, {0x21, XK_Prior}, {0x22, XK_Next}, {0x23, XK_End},
        {0x24, XK_Home}, {0x25, XK_Left}, {0x26, XK_Up}, {0x27, XK_Right}, {0x28, XK_Down},
        {0x2D, XK_Insert}, {0x2E, XK_Delete}, {0x5B, XK_Super_L}, {0x5C, XK_Super_R},
        {0x6A, XK_KP_Multiply}, {0x6B, XK_KP_Add}, {0x6D, XK_KP_Subtract}, {0x6E, XK_KP_Decimal},
        {0x6F, XK_KP_Divide}, {0xA0, XK_Shift_L}, {0xA1, XK_Shift_R}, {0xA2, XK_Control_L},
        {0xA3, XK_Control_R}, {0xA4, XK_Alt_L}, {0xA5, XK_Alt_R}, {0xBA, XK_semicolon},
        {0xBB, XK_equal}, {0xBC, XK_comma}, {0xBD, XK_minus}, {0xBE, XK_period}, {0xBF, XK_slash},
        {0xC0, XK_grave}, {0xDB, XK_bracketleft}, {0xDC, XK_backslash}, {0xDD, XK_bracketright},
        {0xDE, XK_apostrophe},
    };
    if (vk >= 'A' && vk <= 'Z')
        return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9')
        return XK_0 + (vk - '0');
    if (vk >= 0x60 && vk <= 0x69)
        return XK_KP_0 + (vk - 0x60);
    if (vk >= 0x70 && vk <= 0x87)
        return XK_F1 + (vk - 0x70);
    for (unsigned i = 0; i < sizeof keys / sizeof keys[0]; i++)
        if (keys[i].vk == vk)
            return keys[i].sym;
    return NoSymbol;
}

/* dwFlags 2 (KEYEVENTF_KEYUP) releases the key; otherwise it is pressed. */
void keybd_event(unsigned char bVk, unsigned char bScan, long dwFlags, long dwExtraInfo)
{
    KeySym sym = keysym_of(bVk);
    KeyCode code;
    if (!display() || sym == NoSymbol || !(code = XKeysymToKeycode(display(), sym)))
        return;
    XTestFakeKeyEvent(display(), code, (dwFlags & 2) ? False : True, CurrentTime);
    XFlush(display());
}

void *GetMenu(void *hwnd)
{
    return 0;
}

void *GetSubMenu(void *hMenu, int nPos)
{
    return 0;
}

int GetMenuItemCount(void *hMenu)
{
    return -1;
}

void *GetMenuStringA(void *hMenu, int wIDItem, char *text, int nMaxCount, int wFlag)
{
    if (text && nMaxCount > 0)
        text[0] = 0;
    return 0;
}

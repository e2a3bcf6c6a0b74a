/*
 * Stand-in for user32.dll of the Windows host: only keybd_event, the one member NonHCopyNet's
 * HardCopyClass calls. Built as bin/libuser32.so, which Mono takes for "user32.dll". It sends
 * the key through the X server as user32 sends it to Windows: an XTest key event with the
 * keycode of the virtual key (VK_SNAPSHOT -> Print, VK_LMENU -> Alt_L), pressed, or released
 * when KEYEVENTF_KEYUP is in the flags.
 */
#include <stdint.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>

#define VK_SNAPSHOT 0x2C
#define VK_LMENU 0xA4
#define KEYEVENTF_KEYUP 0x2

void keybd_event(uint8_t bVk, uint8_t bScan, int32_t dwFlags, int32_t dwExtraInfo)
{
    static Display *display;
    KeySym sym;
    KeyCode code;

    (void)bScan;
    (void)dwExtraInfo;
    switch (bVk) {
    case VK_SNAPSHOT: sym = XK_Print; break;
    case VK_LMENU: sym = XK_Alt_L; break;
    default: return;
    }
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return;
    code = XKeysymToKeycode(display, sym);
    if (code == 0)
        return;
    XTestFakeKeyEvent(display, code, (dwFlags & KEYEVENTF_KEYUP) ? False : True, CurrentTime);
    XFlush(display);
}

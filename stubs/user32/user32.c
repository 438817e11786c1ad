/*
 * user32 stand-in for Linux: libuser32.so, which Mono loads for DllImport("user32.dll").
 * It holds only the five keyboard functions InteropComboBox declares (GetKeyboardState,
 * GetKeyboardLayout, MapVirtualKey, ToUnicodeEx, ToUnicode) and answers them from the X server's
 * keyboard ($DISPLAY) through Xlib/XKB: modifier and lock state, the active layout group, and the
 * character a key types in that layout. Windows virtual keys are found on the X keyboard by their
 * letter or digit, other keys where a US keyboard has them (PC set-1 scan code + 8 = X keycode).
 * Build: gcc -shared -fPIC -o libuser32.so user32.c -lX11
 */
#include <X11/Xlib.h>
#include <X11/XKBlib.h>
#include <X11/keysym.h>
#include <stdint.h>
#include <string.h>

/* Exported by libX11 (its input-method code), not declared in its headers. */
extern unsigned int KeySymToUcs4(KeySym keysym);

enum { VK_SHIFT = 0x10, VK_CONTROL = 0x11, VK_MENU = 0x12, VK_CAPITAL = 0x14, VK_NUMLOCK = 0x90,
       VK_LSHIFT = 0xA0, VK_RSHIFT, VK_LCONTROL, VK_RCONTROL, VK_LMENU, VK_RMENU };

/* The virtual key at each set-1 scan code of a US keyboard (0 where none). */
static const unsigned char us_keys[] = {
    0, 0x1B, '1', '2', '3', '4', '5', '6', '7', '8', '9', '0', 0xBD, 0xBB, 0x08, 0x09,
    'Q', 'W', 'E', 'R', 'T', 'Y', 'U', 'I', 'O', 'P', 0xDB, 0xDD, 0x0D, VK_CONTROL, 'A', 'S',
    'D', 'F', 'G', 'H', 'J', 'K', 'L', 0xBA, 0xDE, 0xC0, VK_SHIFT, 0xDC, 'Z', 'X', 'C', 'V',
    'B', 'N', 'M', 0xBC, 0xBE, 0xBF, VK_RSHIFT, 0x6A, VK_MENU, 0x20, VK_CAPITAL, 0x70, 0x71, 0x72, 0x73, 0x74,
    0x75, 0x76, 0x77, 0x78, 0x79, VK_NUMLOCK, 0x91, 0x67, 0x68, 0x69, 0x6D, 0x64, 0x65, 0x66, 0x6B, 0x61,
    0x62, 0x63, 0x60, 0x6E, 0, 0, 0xE2, 0x7A, 0x7B };

/* Spacing forms of the dead keys XK_dead_grave .. XK_dead_ogonek. */
static const unsigned short dead_chars[] = {
    0x60, 0xB4, 0x5E, 0x7E, 0xAF, 0x2D8, 0x2D9, 0xA8, 0x2DA, 0x2DD, 0x2C7, 0xB8, 0x2DB };

static Display *display(void)
{
    static Display *d;
    if (!d) d = XOpenDisplay(NULL);
    return d;
}

static KeyCode vk_to_keycode(Display *d, unsigned int vk)
{
    unsigned int scan;
    KeyCode kc = 0;
    if (vk >= 'A' && vk <= 'Z') kc = XKeysymToKeycode(d, XK_a + (vk - 'A'));
    else if (vk >= '0' && vk <= '9') kc = XKeysymToKeycode(d, vk);
    for (scan = 1; !kc && scan < sizeof us_keys; scan++)
        if (us_keys[scan] == vk) kc = scan + 8;
    return kc;
}

/* The character of a keysym; dead keys give their spacing form with the top bit set. */
static unsigned int keysym_char(KeySym ks)
{
    if (ks >= XK_dead_grave && ks <= XK_dead_ogonek) return 0x80000000u | dead_chars[ks - XK_dead_grave];
    if ((ks >= XK_KP_Multiply && ks <= XK_KP_9) || ks == XK_KP_Equal || ks == XK_BackSpace ||
        ks == XK_Tab || ks == XK_Return || ks == XK_Escape || ks == XK_KP_Enter) return ks & 0x7F;
    return KeySymToUcs4(ks);
}

static int group_now(Display *d)
{
    XkbStateRec st;
    return XkbGetState(d, XkbUseCoreKbd, &st) == Success ? st.group : 0;
}

/* 0x80 for each modifier held, 0x01 for Caps Lock and Num Lock when on. AltGr is Ctrl+Alt. */
int GetKeyboardState(unsigned char *state)
{
    Display *d = display();
    char keys[32];
    XkbStateRec st;
    int kc;
    if (!d || !state || !XQueryKeymap(d, keys) || XkbGetState(d, XkbUseCoreKbd, &st) != Success) return 0;
    memset(state, 0, 256);
    for (kc = 8; kc < 256; kc++) {
        if (!(keys[kc / 8] & (1 << (kc % 8)))) continue;
        switch (XkbKeycodeToKeysym(d, kc, 0, 0)) {
        case XK_Shift_L: state[VK_LSHIFT] = state[VK_SHIFT] = 0x80; break;
        case XK_Shift_R: state[VK_RSHIFT] = state[VK_SHIFT] = 0x80; break;
        case XK_Control_L: state[VK_LCONTROL] = state[VK_CONTROL] = 0x80; break;
        case XK_Control_R: state[VK_RCONTROL] = state[VK_CONTROL] = 0x80; break;
        case XK_Alt_L: case XK_Meta_L: state[VK_LMENU] = state[VK_MENU] = 0x80; break;
        case XK_Alt_R: case XK_Meta_R: state[VK_RMENU] = state[VK_MENU] = 0x80; break;
        case XK_ISO_Level3_Shift: case XK_Mode_switch:
            state[VK_RMENU] = state[VK_MENU] = state[VK_LCONTROL] = state[VK_CONTROL] = 0x80; break;
        }
    }
    if (st.locked_mods & LockMask) state[VK_CAPITAL] |= 1;
    if (st.locked_mods & XkbKeysymToModifiers(d, XK_Num_Lock)) state[VK_NUMLOCK] |= 1;
    return 1;
}

/* The handle is the active XKB group plus one, so it is never null. */
void *GetKeyboardLayout(unsigned int idThread)
{
    Display *d = display();
    return d ? (void *)(intptr_t)(group_now(d) + 1) : NULL;
}

/* 0: virtual key to scan code; 2: virtual key to its unshifted character. 0 if none. */
unsigned int MapVirtualKey(unsigned int code, unsigned int mapType)
{
    Display *d = display();
    KeyCode kc;
    unsigned int c;
    if (!d || !(kc = vk_to_keycode(d, code))) return 0;
    if (mapType == 0) return kc - 8;
    if (mapType != 2) return 0;
    c = keysym_char(XkbKeycodeToKeysym(d, kc, group_now(d), 0));
    return (c >= 'a' && c <= 'z') ? c - 32 : c; /* letters come back in capitals, as on Windows */
}

/* The text the key types with that state: its length, -1 for a dead key, 0 for none. */
int ToUnicodeEx(unsigned int vk, unsigned int scan, const unsigned char *state, uint16_t *buf,
                int cch, unsigned int flags, void *hkl)
{
    Display *d = display();
    int ctrl, alt, group = (int)(intptr_t)hkl - 1, n = 0;
    unsigned int mods = 0, used, c;
    KeyCode kc;
    KeySym ks;
    if (!d || !state || !buf || cch < 1 || !(kc = vk_to_keycode(d, vk))) return 0;
    ctrl = state[VK_CONTROL] & 0x80;
    alt = state[VK_MENU] & 0x80;
    if (alt && !ctrl) return 0; /* Alt alone types nothing */
    if (group < 0 || group > 3) group = group_now(d);
    if (state[VK_SHIFT] & 0x80) mods |= ShiftMask;
    if (state[VK_CAPITAL] & 1) mods |= LockMask;
    if (state[VK_NUMLOCK] & 1) mods |= XkbKeysymToModifiers(d, XK_Num_Lock);
    if (ctrl && alt) mods |= XkbKeysymToModifiers(d, XK_ISO_Level3_Shift);
    if (!XkbLookupKeySym(d, kc, XkbBuildCoreState(mods, group), &used, &ks) || !(c = keysym_char(ks))) return 0;
    if (ctrl && !alt) {
        if ((c | 0x20) < 'a' || (c | 0x20) > 'z') return 0;
        c &= 0x1F; /* Ctrl+letter gives its control character */
    }
    if (c & 0x80000000u) {
        buf[0] = (uint16_t)c;
        if (cch > 1) buf[1] = 0;
        return -1;
    }
    if (c > 0xFFFF && cch > 1) {
        buf[n++] = (uint16_t)(0xD7C0 + (c >> 10));
        buf[n++] = (uint16_t)(0xDC00 | (c & 0x3FF));
    } else if (c <= 0xFFFF) buf[n++] = (uint16_t)c;
    if (n < cch) buf[n] = 0;
    return n;
}

int ToUnicode(unsigned int vk, unsigned int scan, const unsigned char *state, uint16_t *buf,
              int cch, unsigned int flags)
{
    return ToUnicodeEx(vk, scan, state, buf, cch, flags, GetKeyboardLayout(0));
}

/*
 * Stand-in for Windows' user32.dll hot key service (RegisterHotKey, UnregisterHotKey), built as
 * libuser32.so, which Mono loads for `Declare ... Lib "user32.dll"` when it is on LD_LIBRARY_PATH.
 * It grabs the key combination on the X display's root window and, when it is pressed, posts
 * WM_HOTKEY to the registering window through the client message that Mono's X11 driver turns
 * into a window message (_SWF_PostMessageAtom: hwnd, msg, wParam = id, lParam = vk << 16 | mods).
 * A combination already registered, here or by another X client, is refused (returns 0).
 * Build: gcc -shared -fPIC -o libuser32.so user32.c -lX11 -lpthread
 */
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>

#define WM_HOTKEY 0x0312
#define MOD_ALT 1
#define MOD_CONTROL 2
#define MOD_SHIFT 4
#define MOD_WIN 8
#define MAX_HOTKEYS 64
#define STATE_MASK (ShiftMask | ControlMask | Mod1Mask | Mod4Mask)

typedef struct {
    int used;
    intptr_t hwnd;
    int id;
    unsigned mods, vk, xmods;
    KeyCode keycode;
} HotKey;

static HotKey hotkeys[MAX_HOTKEYS];
static Display *display;
static pthread_t thread;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static int grab_refused;
static int (*previous_handler)(Display *, XErrorEvent *);

/* Caps Lock and Num Lock must not stop the combination from being seen. */
static const unsigned lock_variants[] = { 0, LockMask, Mod2Mask, LockMask | Mod2Mask };

static int on_x_error(Display *d, XErrorEvent *e)
{
    if (d == display && e->error_code == BadAccess) {
        grab_refused = 1;
        return 0;
    }
    return previous_handler ? previous_handler(d, e) : 0;
}

static KeySym vk_to_keysym(unsigned vk)
{
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 0x70 && vk <= 0x87) return XK_F1 + (vk - 0x70);
    if (vk == 0x20) return XK_space;
    return NoSymbol;
}

static unsigned mods_to_x(unsigned mods)
{
    return ((mods & MOD_ALT) ? Mod1Mask : 0) | ((mods & MOD_CONTROL) ? ControlMask : 0)
         | ((mods & MOD_SHIFT) ? ShiftMask : 0) | ((mods & MOD_WIN) ? Mod4Mask : 0);
}

static void grab(HotKey *hk, int on)
{
    Window root = DefaultRootWindow(display);
    for (unsigned i = 0; i < sizeof lock_variants / sizeof lock_variants[0]; i++) {
        if (on)
            XGrabKey(display, hk->keycode, hk->xmods | lock_variants[i], root, False, GrabModeAsync, GrabModeAsync);
        else
            XUngrabKey(display, hk->keycode, hk->xmods | lock_variants[i], root);
    }
}

static void post_hotkey(HotKey *hk)
{
    XEvent ev = { 0 };
    ev.xclient.type = ClientMessage;
    ev.xclient.window = (Window)hk->hwnd;
    ev.xclient.message_type = XInternAtom(display, "_SWF_PostMessageAtom", False);
    ev.xclient.format = 32;
    ev.xclient.data.l[0] = (long)hk->hwnd;
    ev.xclient.data.l[1] = WM_HOTKEY;
    ev.xclient.data.l[2] = hk->id;
    ev.xclient.data.l[3] = (long)((hk->vk << 16) | hk->mods);
    XSendEvent(display, (Window)hk->hwnd, False, NoEventMask, &ev);
    XFlush(display);
}

static void *event_loop(void *unused)
{
    (void)unused;
    struct pollfd pfd = { ConnectionNumber(display), POLLIN, 0 };
    for (;;) {
        poll(&pfd, 1, 200);
        pthread_mutex_lock(&lock);
        while (XPending(display)) {
            XEvent ev;
            XNextEvent(display, &ev);
            if (ev.type != KeyPress) continue;
            for (int i = 0; i < MAX_HOTKEYS; i++) {
                HotKey *hk = &hotkeys[i];
                if (hk->used && hk->keycode == ev.xkey.keycode && hk->xmods == (ev.xkey.state & STATE_MASK))
                    post_hotkey(hk);
            }
        }
        pthread_mutex_unlock(&lock);
    }
    return NULL;
}

int RegisterHotKey(intptr_t hwnd, int id, unsigned fsModifiers, unsigned vk)
{
    int result = 0;
    pthread_mutex_lock(&lock);
    if (!display) {
        display = XOpenDisplay(NULL);
        if (!display || pthread_create(&thread, NULL, event_loop, NULL) != 0) {
            display = NULL;
            goto done;
        }
    }

    KeySym sym = vk_to_keysym(vk);
    KeyCode keycode = sym == NoSymbol ? 0 : XKeysymToKeycode(display, sym);
    if (!keycode) goto done;

    unsigned mods = fsModifiers & (MOD_ALT | MOD_CONTROL | MOD_SHIFT | MOD_WIN);
    HotKey *slot = NULL;
    for (int i = 0; i < MAX_HOTKEYS; i++) {
        HotKey *hk = &hotkeys[i];
        if (hk->used && hk->keycode == keycode && hk->xmods == mods_to_x(mods)) goto done;
        if (hk->used && hk->hwnd == hwnd && hk->id == id) goto done;
        if (!hk->used && !slot) slot = hk;
    }
    if (!slot) goto done;

    HotKey candidate = { 1, hwnd, id, mods, vk, mods_to_x(mods), keycode };
    XSync(display, False);
    grab_refused = 0;
    previous_handler = XSetErrorHandler(on_x_error);
    grab(&candidate, 1);
    XSync(display, False);
    XSetErrorHandler(previous_handler);
    if (grab_refused) {
        grab(&candidate, 0);
        XSync(display, False);
        goto done;
    }
    *slot = candidate;
    result = 1;
done:
    pthread_mutex_unlock(&lock);
    return result;
}

int UnregisterHotKey(intptr_t hwnd, int id)
{
    int result = 0;
    pthread_mutex_lock(&lock);
    for (int i = 0; display && i < MAX_HOTKEYS; i++) {
        HotKey *hk = &hotkeys[i];
        if (hk->used && hk->hwnd == hwnd && hk->id == id) {
            grab(hk, 0);
            XSync(display, False);
            hk->used = 0;
            result = 1;
        }
    }
    pthread_mutex_unlock(&lock);
    return result;
}

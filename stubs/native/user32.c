/* Stand-in for user32.dll, written from this program's calls (MessageFilter.vb, frmAnalytics.vb).
   GetKeyState answers for the Shift keys from the X server's keyboard (libX11 is opened at run
   time); SendMessageA has no window system to message here and returns 0. */
#include <stddef.h>
#include <dlfcn.h>
#include <stdint.h>

static void *dpy;
static void *(*xopen)(const char *);
static int (*xkeymap)(void *, char *);
static unsigned char (*xkeycode)(void *, unsigned long);

int16_t GetKeyState(int32_t vk)
{
    static int tried;
    unsigned long sym[2];
    char keys[32];
    int i, n = 0;
    if (vk == 0x10 || vk == 0xA0) sym[n++] = 0xffe1; /* VK_SHIFT, VK_LSHIFT: XK_Shift_L */
    if (vk == 0x10 || vk == 0xA1) sym[n++] = 0xffe2; /* VK_SHIFT, VK_RSHIFT: XK_Shift_R */
    if (!n) return 0;
    if (!tried) {
        void *x = dlopen("libX11.so.6", RTLD_NOW);
        tried = 1;
        if (x && (xopen = (void *(*)(const char *))dlsym(x, "XOpenDisplay"))
              && (xkeymap = (int (*)(void *, char *))dlsym(x, "XQueryKeymap"))
              && (xkeycode = (unsigned char (*)(void *, unsigned long))dlsym(x, "XKeysymToKeycode")))
            dpy = xopen(NULL);
    }
    if (!dpy) return 0;
    xkeymap(dpy, keys);
    for (i = 0; i < n; i++) {
        unsigned char kc = xkeycode(dpy, sym[i]);
        if (kc && (keys[kc / 8] >> (kc % 8) & 1)) return (int16_t)0x8000;
    }
    return 0;
}

int32_t SendMessageA(int32_t hwnd, int32_t msg, int32_t wparam, int32_t lparam)
{
    (void)hwnd; (void)msg; (void)wparam; (void)lparam;
    return 0;
}

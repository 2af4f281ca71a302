/*
 * user32.c - a plain native stand-in for Windows' user32.dll, for Mono on Linux.
 * It exports the user32 functions the code declares: RegisterHotKey and UnregisterHotKey
 * (001's HotKeysForm), GetForegroundWindow, SetForegroundWindow and keybd_event (001's
 * CtrlCClass), ReleaseCapture and SendMessage (005's BorderlessFormHelper).
 * Hot keys are registered here, but no key press ever arrives on Linux; keystrokes go nowhere.
 * Mono finds it through a dllmap of "i:user32.dll" to libuser32.so.
 * Build: gcc -shared -fPIC -O2 -o libuser32.so user32.c
 */
#include <stdint.h>

#define MAX_HOTKEYS 64

struct hotkey { void *hwnd; int id; unsigned mods; unsigned vk; };

static struct hotkey hotkeys[MAX_HOTKEYS];
static int hotkey_count;
static void *foreground;

/* Each window and id holds one hot key; registering the pair again replaces its keys. */
int RegisterHotKey(void *hwnd, int id, unsigned mods, unsigned vk)
{
    int i;
    for (i = 0; i < hotkey_count; i++)
        if (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id)
            break;
    if (i == MAX_HOTKEYS)
        return 0;
    hotkeys[i].hwnd = hwnd;
    hotkeys[i].id = id;
    hotkeys[i].mods = mods;
    hotkeys[i].vk = vk;
    if (i == hotkey_count)
        hotkey_count++;
    return 1;
}

/* Nonzero only when the window held a hot key with that id. */
int UnregisterHotKey(void *hwnd, int id)
{
    int i;
    for (i = 0; i < hotkey_count; i++)
        if (hotkeys[i].hwnd == hwnd && hotkeys[i].id == id) {
            hotkeys[i] = hotkeys[--hotkey_count];
            return 1;
        }
    return 0;
}

/* The foreground window is the last one set, none at first. */
void *GetForegroundWindow(void)
{
    return foreground;
}

int SetForegroundWindow(void *hwnd)
{
    if (!hwnd)
        return 0;
    foreground = hwnd;
    return 1;
}

void keybd_event(unsigned char vk, unsigned char scan, int flags, intptr_t extra)
{
    (void)vk; (void)scan; (void)flags; (void)extra;
}

/* There is no mouse capture to release. */
int ReleaseCapture(void)
{
    return 1;
}

/* No window procedure here handles the message, so it returns 0. */
int SendMessage(void *hwnd, int msg, int wparam, int lparam)
{
    (void)hwnd; (void)msg; (void)wparam; (void)lparam;
    return 0;
}

/*
 * user32.c - a plain native stand-in for Windows' user32.dll, for Mono on Linux.
 * It exports the user32 functions the code declares: RegisterHotKey and UnregisterHotKey
 * (001's HotKeysForm), GetForegroundWindow, SetForegroundWindow and keybd_event (001's
 * CtrlCClass), ReleaseCapture and SendMessage (005's BorderlessFormHelper).
 * No hot key press or keystroke reaches Linux through it; each function returns success, and
 * every caller ignores what it returns.
 * Mono finds it through a dllmap of "i:user32.dll" to libuser32.so.
 * Build: gcc -shared -fPIC -O2 -o libuser32.so user32.c
 */
#include <stdint.h>

int RegisterHotKey(void *hwnd, int id, unsigned mods, unsigned vk) { return 1; }

int UnregisterHotKey(void *hwnd, int id) { return 1; }

void *GetForegroundWindow(void) { return 0; }

int SetForegroundWindow(void *hwnd) { return 1; }

void keybd_event(unsigned char vk, unsigned char scan, int flags, intptr_t extra) { }

int ReleaseCapture(void) { return 1; }

int SendMessage(void *hwnd, int msg, int wparam, int lparam) { return 0; }

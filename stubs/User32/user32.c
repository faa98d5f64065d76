/* Stand-in for the Windows user32 functions the console (015 Loader, ControlHelper) declares, as the native
 * library libuser32.so that the console's dllmap points "user32" at: Mono draws the windows itself, so there is
 * no Windows window, menu or hot key behind a handle. Window longs are kept per handle and index, so a value
 * set is read back; the system menu is a pseudo handle of its window; hot keys can't be registered; menus and
 * messages are taken and left to Mono's own drawing. */
#include <stdint.h>
#include <stddef.h>

#define SLOTS 256
static struct { void *hwnd; int index; int32_t value; } longs[SLOTS];
static int used;

static int find(void *hwnd, int index)
{
    for (int i = 0; i < used; i++)
        if (longs[i].hwnd == hwnd && longs[i].index == index) return i;
    return -1;
}

int32_t GetWindowLong(void *hwnd, int index)
{
    int i = find(hwnd, index);
    return i < 0 ? 0 : longs[i].value;
}

int32_t SetWindowLong(void *hwnd, int index, int32_t value)
{
    int i = find(hwnd, index);
    int32_t previous = i < 0 ? 0 : longs[i].value;
    if (i < 0 && used < SLOTS) i = used++;
    if (i >= 0) { longs[i].hwnd = hwnd; longs[i].index = index; longs[i].value = value; }
    return previous;
}

int32_t GetWindowLongA(void *hwnd, int index) { return GetWindowLong(hwnd, index); }
int32_t GetWindowLongW(void *hwnd, int index) { return GetWindowLong(hwnd, index); }
int32_t SetWindowLongA(void *hwnd, int index, int32_t value) { return SetWindowLong(hwnd, index, value); }
int32_t SetWindowLongW(void *hwnd, int index, int32_t value) { return SetWindowLong(hwnd, index, value); }

/* The title Mono shows comes from the form's Text; the call succeeds. */
int SetWindowTextA(void *hwnd, const char *text) { return hwnd != NULL && text != NULL; }

int ShowScrollBar(void *hwnd, int bar, int show) { return hwnd != NULL; }

/* No global hot keys without a Windows message loop: registering fails, so nothing is unregistered either. */
int RegisterHotKey(void *hwnd, int id, int modifiers, int key) { return 0; }
int UnregisterHotKey(void *hwnd, int id) { return 0; }

/* The window menu: its pseudo handle is its window's; reverting gives none, as on Windows. */
void *GetSystemMenu(void *hwnd, int revert) { return revert ? NULL : hwnd; }
int RemoveMenu(void *menu, int position, int flags) { return menu != NULL; }
int EnableMenuItem(void *menu, int item, int enable) { return menu != NULL ? 0 : -1; }
void *DrawMenuBar(void *hwnd) { return (void *)(intptr_t)(hwnd != NULL); }

/* WM_SETREDRAW and other messages: Mono repaints on its own; the message is taken. */
int SendMessageA(void *hwnd, int message, int wparam, int lparam) { return 0; }

/* Stands in for the Windows API (user32, kernel32, advapi32) that GarvoTo calls through Declare
 * statements. Only the entries its jobs reach are here, exported under the names the Declares
 * give (their Alias where they have one). GarvoTo.exe.config maps the DLL names to this library.
 * Each answers as Windows would for this program on this machine:
 * - the combo boxes have no EDIT child window under Mono, so FindWindowEx finds none;
 * - GetAsyncKeyState reads the real keyboard from the X display;
 * - kiosk mode hides the task bar: there is none here, so none is found or moved;
 * - the shutdown on close is not done: the privilege is not granted and nothing is shut down. */
#include <errno.h>
#include <stdint.h>
#include <string.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>

/* Virtual-key codes of the Shift keys. */
#define VK_SHIFT 0x10
#define VK_LSHIFT 0xA0
#define VK_RSHIFT 0xA1

/* LUID Windows gives SeShutdownPrivilege. */
#define SE_SHUTDOWN_LUID 19

typedef struct { int32_t low; int32_t high; } LUID;
typedef struct { int32_t count; LUID luid; int32_t attributes; } TOKEN_PRIVILEGES;

static Display *display;

/* Whether the key of this keysym is held down, read from the X server's key map. */
static int key_down(KeySym sym)
{
    char keys[32];
    KeyCode code;
    if (!display && !(display = XOpenDisplay(NULL)))
        return 0;
    code = XKeysymToKeycode(display, sym);
    if (!code)
        return 0;
    XQueryKeymap(display, keys);
    return (keys[code / 8] >> (code % 8)) & 1;
}

/* The high bit (0x8000) is set while the key is down. */
int16_t GetAsyncKeyState(int32_t vkey)
{
    int down = 0;
    if (vkey == VK_SHIFT || vkey == VK_LSHIFT)
        down |= key_down(XK_Shift_L);
    if (vkey == VK_SHIFT || vkey == VK_RSHIFT)
        down |= key_down(XK_Shift_R);
    return down ? (int16_t)0x8000 : 0;
}

/* Mono's combo boxes are drawn by Mono itself and own no EDIT child window. */
intptr_t FindWindowExA(intptr_t parent, int32_t after, const char *cls, const char *title)
{
    return 0;
}

/* No window is found above, so no message has a receiver. */
int32_t SendMessageA(intptr_t hwnd, int32_t msg, int32_t wparam, int32_t lparam)
{
    return 0;
}

/* Kiosk mode looks for the task bar ("Shell_traywnd") to hide it. The desktop here has no
 * Windows task bar: no window is found, and none is moved. */
int64_t FindWindowA(const char *cls, const char *title)
{
    return 0;
}

int64_t SetWindowPos(int64_t hwnd, int64_t after, int64_t x, int64_t y, int64_t cx, int64_t cy,
                     int64_t flags)
{
    return 0;
}

/* The pseudo-handle Windows gives for the current process. */
int32_t GetCurrentProcess(void)
{
    return -1;
}

int32_t OpenProcessToken(int32_t process, int32_t access, int32_t *token)
{
    *token = 1;
    return 1;
}

int32_t LookupPrivilegeValueA(const char *system, const char *name, LUID *luid)
{
    if (!name || strcmp(name, "SeShutdownPrivilege") != 0) {
        errno = 1313; /* ERROR_NO_SUCH_PRIVILEGE */
        return 0;
    }
    luid->low = SE_SHUTDOWN_LUID;
    luid->high = 0;
    return 1;
}

/* This process may not shut the machine down: the privilege is not granted. The last error
 * (errno, which Mono reads as the Win32 error) is ERROR_PRIVILEGE_NOT_HELD. */
int32_t AdjustTokenPrivileges(int32_t token, int32_t disable_all, TOKEN_PRIVILEGES *state,
                              int32_t length, TOKEN_PRIVILEGES *previous, int32_t *return_length)
{
    errno = 1314;
    return 0;
}

/* No shutdown is done. */
int32_t ExitWindowsEx(int32_t options, int32_t reserved)
{
    errno = 1314; /* ERROR_PRIVILEGE_NOT_HELD */
    return 0;
}

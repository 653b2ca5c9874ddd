/* Stand-in for the user32/kernel32 functions that APPRON Ver.7.0's MsgBox calls (WinAPI.cs), for
 * Mono on X11, mapped by the dllmap in appron.exe.config. X11 has no CBT hooks: a hook is accepted
 * and never called, so nothing moves a message box. This library sees no windows, so the window
 * calls report failure. */
#define _GNU_SOURCE
#include <stdint.h>
#include <string.h>
#include <unistd.h>
#include <sys/syscall.h>

typedef struct { int32_t left, top, right, bottom; } RECT;

static intptr_t last_hook;

/* No module handle stands behind an X11 window: 0, as Windows returns for a failed query. */
intptr_t GetWindowLong(void *hwnd, int index) { return 0; }

intptr_t GetCurrentThreadId(void) { return (intptr_t)syscall(SYS_gettid); }

/* The handle only has to be non-zero and distinct; the procedure is never called. */
intptr_t SetWindowsHookEx(int id, void *proc, void *module, intptr_t thread) { return ++last_hook; }

intptr_t CallNextHookEx(intptr_t hook, int code, intptr_t wparam, intptr_t lparam) { return 0; }

int UnhookWindowsHookEx(intptr_t hook) { return hook != 0; }

int GetWindowRect(void *hwnd, RECT *rect) { memset(rect, 0, sizeof *rect); return 0; }

int SetWindowPos(void *hwnd, void *after, int x, int y, int cx, int cy, unsigned flags) { return 0; }

/* Stand-in for the Windows DLLs user32, winmm and kernel32: each call the program imports
   returns a plain success value so the code around it runs. */
#include <stdint.h>
typedef intptr_t H;
int AnimateWindow(H w, int t, int f) { return 1; }
int PlaySound(const void *s, H m, int f) { return 1; }
int SetWindowsHookEx(int id, void *proc, H inst, int thread) { return 1; }
int UnhookWindowsHookEx(int h) { return 1; }
int CallNextHookEx(int h, int code, int w, H l) { return 0; }
H FindWindow(const void *cls, const void *name) { return 1; }
H FindWindowEx(H parent, H after, const void *cls, const void *name) { return 1; }
int ShowWindow(H w, int cmd) { return 1; }
int GetWindowText(H w, void *text, int max) { return 0; }
int EnumThreadWindows(int thread, void *proc, H l) { return 1; }
unsigned GetWindowThreadProcessId(H w, int *pid) { if (pid) *pid = 1; return 1; }
int SetWindowPos(int w, int after, short x, short y, short cx, short cy, unsigned f) { return 1; }
int SendMessage(H w, int msg, H wp, H lp) { return 0; }
int GetCurrentThreadId(void) { return 1; }
H GetModuleHandle(const void *name) { return 1; }

/* Stand-in for the Windows window functions (User32.dll) that 019 LanleRio calls to bring its running copy
 * forward, built by gcc as libUser32.so. Mono gives another process's MainWindowHandle as 0, and for a null
 * handle these functions answer as Windows does: no window is iconic, shown or brought to the foreground. */
#include <stddef.h>

int IsIconic(void *hwnd) { return 0; }

int ShowWindow(void *hwnd, int nCmdShow) { return 0; }

int SetForegroundWindow(void *hwnd) { return 0; }

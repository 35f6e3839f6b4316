/* Stand-in for the few Windows user32 entry points that FrMain declares (DllImport "user32"):
 * no such library exists under Mono on Linux. Window classes, painting structures and child
 * windows are Win32 notions with no counterpart here, so each call does nothing and reports
 * nothing found (zero), which leaves the painting to the program's managed fallbacks. */
#include <stdint.h>
#include <string.h>
typedef struct { int32_t left, top, right, bottom; } RECT;
intptr_t SetClassLong(intptr_t hwnd, int32_t index, int32_t value) { return 0; }
intptr_t SetClassLongW(intptr_t hwnd, int32_t index, int32_t value) { return 0; }
int32_t GetClientRect(intptr_t hwnd, RECT *rect) { if (rect) memset(rect, 0, sizeof *rect); return 0; }
int32_t BeginPaint(intptr_t hwnd, void *paint) { return 0; }
int32_t EndPaint(intptr_t hwnd, void *paint) { return 0; }
intptr_t EnumChildWindows(intptr_t parent, void *proc, int32_t param) { return 0; }
intptr_t GetClassName(intptr_t hwnd, void *name, int32_t max) { return 0; }
intptr_t GetClassNameW(intptr_t hwnd, void *name, int32_t max) { return 0; }
intptr_t InvalidateRect(intptr_t hwnd, RECT *rect, int32_t erase) { return 0; }

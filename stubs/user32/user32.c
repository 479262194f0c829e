/* Stand-in for Windows' user32, built into libuser32.so beside the program where there is no
 * Windows. There are no Win32 windows here, so FindWindow finds none (the program then shows its
 * own "controller window was not found" warning and carries on), and SendMessage does nothing.
 * Both names are exported plain and with the A and W suffixes that a "Declare Auto" may look up. */
#include <stddef.h>

void *FindWindow(const void *lpClassName, const void *lpWindowName) { return NULL; }
void *FindWindowA(const void *lpClassName, const void *lpWindowName) { return NULL; }
void *FindWindowW(const void *lpClassName, const void *lpWindowName) { return NULL; }

int SendMessage(void *hWnd, int Msg, void *wParam, void *lParam) { return 0; }
int SendMessageA(void *hWnd, int Msg, void *wParam, void *lParam) { return 0; }
int SendMessageW(void *hWnd, int Msg, void *wParam, void *lParam) { return 0; }

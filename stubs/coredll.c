/* Stand-in for coredll.dll, the handheld's system library, built as libcoredll.so beside
   JCatch.exe. There is no handheld taskbar here: FindWindow finds no window, and ShowWindow and
   EnableWindow do nothing. */
#include <stdint.h>

intptr_t FindWindow(const void *className, const void *windowName) { return 0; }
int ShowWindow(intptr_t hWnd, int cmdShow) { return 0; }
int EnableWindow(intptr_t hWnd, int enabled) { return 0; }

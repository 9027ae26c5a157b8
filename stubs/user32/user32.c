/* Stand-in for Windows' user32.dll: the two calls LandaliaScreenRecorder makes. There are no
 * Windows windows here, so FindWindow finds none (0) and ShowWindow shows none (FALSE).
 * Build: gcc -shared -fPIC -o libuser32.so user32.c */
#include <stdint.h>

intptr_t FindWindow(const void *className, const void *windowName) { return 0; }
intptr_t FindWindowA(const char *className, const char *windowName) { return 0; }
intptr_t FindWindowW(const uint16_t *className, const uint16_t *windowName) { return 0; }
int ShowWindow(intptr_t hwnd, int cmdShow) { return 0; }

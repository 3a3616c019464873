/* Stand-in for the two USER32.DLL functions that frmCTLex and frmOptions call to take an entry off
 * the window menu. Mono has no such menu, so both do nothing. Built as libUSER32.DLL.so beside
 * CTLex.exe, where Mono looks for "USER32.DLL" first. */
#include <stdint.h>

intptr_t GetSystemMenu(intptr_t window, int revert) { (void)revert; return window; }

int RemoveMenu(intptr_t menu, int position, int flags) { (void)menu; (void)position; (void)flags; return 1; }

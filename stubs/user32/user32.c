/* Stand-in for Windows' user32.dll, which Mono cannot load on Linux.
 * Form1.CloseButtonControl declares these four functions to take the close item out of the
 * window's system menu. There is no system menu here: the window has no menu items to count
 * or remove, and nothing is redrawn. */

void *GetSystemMenu(void *hWnd, int bRevert) { return hWnd; }
int GetMenuItemCount(void *hMenu) { return 0; }
void *RemoveMenu(void *hMenu, int nPosition, int wFlags) { return 0; }
int DrawMenuBar(void *hWnd) { return 1; }

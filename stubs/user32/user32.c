/* Stand-in for Windows user32.dll under Mono (built by TotalCustomer.vbproj into libuser32.so).
   Only the three calls of Declares.vb. There is no point-of-sale window here: no window is in the
   foreground and the placement calls report failure, so the add-on centres its dialogs on the
   screen and skips the blackout. */
void *GetForegroundWindow(void) { return 0; }

int GetWindowPlacement(void *hWnd, void *lpwndpl) { (void)hWnd; (void)lpwndpl; return 0; }

int GetWindowRect(void *hWnd, void *rect) { (void)hWnd; (void)rect; return 0; }

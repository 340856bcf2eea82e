/* Stand-in for Windows' user32.dll, built into libuser32.so beside the exe (Mono then loads it
   instead of its own partial user32). There is no Windows shell here: each entry that the
   project declares answers as user32 does when no such window or hook exists. */
int FindWindowA(const char *lpClassName, const char *lpWindowName) { return 0; }
int FindWindowExA(int hWndParent, int hWndChildAfter, const char *lpszClass, const char *lpszWindow) { return 0; }
int ShowWindow(int hWnd, int nCmdShow) { return 0; }
int SetWindowPos(int hWnd, int hWndInsertAfter, int X, int Y, int cx, int cy, int uFlags) { return 0; }
int UnhookWindowsHookEx(int hhk) { return 0; }
long long ExitWindowsEx(long long uFlags, long long dwReserved) { return 0; }

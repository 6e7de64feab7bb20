/* Stand-in for the user32.dll window calls of Library.ForceInFront: there is no Windows
 * window manager here, so they do nothing and report success. */
void *GetForegroundWindow(void) { return 0; }
int GetWindowThreadProcessId(void *hWnd, int *processId) { if (processId) *processId = 0; return 0; }
int AttachThreadInput(int idAttach, int idAttachTo, int attach) { return 1; }
int BringWindowToTop(void *hWnd) { return 1; }
int ShowWindow(void *hWnd, int cmdShow) { return 1; }

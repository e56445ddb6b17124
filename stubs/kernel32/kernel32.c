/* Stand-in for Windows kernel32.dll (libkernel32.so, which Mono loads for "kernel32"):
 * GetWindowsDirectory as DL_Media declares it. This machine has no Windows folder, so it answers 0
 * (no characters written): DL_Media then lists the Media folder beside the program. */
int GetWindowsDirectory(char *buffer, int size) { (void)buffer; (void)size; return 0; }
int GetWindowsDirectoryA(char *buffer, int size) { (void)buffer; (void)size; return 0; }
int GetWindowsDirectoryW(void *buffer, int size) { (void)buffer; (void)size; return 0; }

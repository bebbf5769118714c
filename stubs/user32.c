/* STAND-IN for the two calls of Windows' user32 that frmHlavni, frmFaktura and frmPlatba make to
   drag their borderless windows from the top bar. Windows' user32 and its window manager cannot
   be had here: ReleaseCapture reports success and SendMessage returns 0, so the window stays
   where it is and the program goes on. Mono finds it as libuser32.dll.so beside the program.
   gcc -shared -fPIC -o libuser32.dll.so user32.c */
int ReleaseCapture(void) { return 1; }
int SendMessage(void *hWnd, int msg, int wParam, int lParam) { return 0; }

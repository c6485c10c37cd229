/* Stand-in for the two user32.dll calls velriDex makes, for Mono on Linux, where user32.dll does
   not exist. App.config maps user32.dll to this libuser32.so.
   SendMessage (mdlExtensions.SuspendDrawing / ResumeDrawing, WM_SETREDRAW) has no window system
   message to send here: it does nothing and returns 0, and ResumeDrawing's Refresh repaints.
   AnimateWindow (frmPopUp's fade-out) hides nothing itself, as the caller hides the form right
   after, and returns 1 (success). */
int SendMessage(void *hwnd, int msg, int wparam, void *lparam)
{
    (void)hwnd; (void)msg; (void)wparam; (void)lparam;
    return 0;
}

int AnimateWindow(void *hwnd, int time, int flags)
{
    (void)hwnd; (void)time; (void)flags;
    return 1;
}

/* The names Mono may look for with an ANSI or Unicode character set. */
int SendMessageA(void *, int, int, void *) __attribute__((alias("SendMessage")));
int SendMessageW(void *, int, int, void *) __attribute__((alias("SendMessage")));
int AnimateWindowA(void *, int, int) __attribute__((alias("AnimateWindow")));

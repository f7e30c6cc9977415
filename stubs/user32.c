/* Stand-in for user32.dll's SetForegroundWindow, which is not to be had off Windows. Built with
 * gcc as libuser32.so beside App.exe. There is no window to bring forward here, so it answers 0,
 * as the real function does when the window was not brought to the foreground. */
long long SetForegroundWindow(int hwnd)
{
    (void)hwnd;
    return 0;
}

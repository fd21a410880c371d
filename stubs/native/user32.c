/* Stand-in for the one user32 call the program makes, LockWindowUpdate, which only pauses painting
 * while calibrateUserControl swaps its columns. Built as libuser32.so beside the program. */
int LockWindowUpdate(int hWnd)
{
    (void)hWnd;
    return 1;
}

/* Stand-in for the Windows user32 calls GetSystemMenu and RemoveMenu, which every form's Load uses
 * to take the close command off its window menu; Mono loads this as libuser32.so from the exe's
 * folder. The window system here has no such menu, so both answer success. */
int GetSystemMenu(int hWnd, int bRevert)
{
    (void)bRevert;
    return hWnd ? hWnd : 1;
}

int RemoveMenu(int hMenu, int nPosition, int wFlags)
{
    (void)hMenu;
    (void)nPosition;
    (void)wFlags;
    return 1;
}

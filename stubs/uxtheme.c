/* uxtheme.c - stand-in for the one function of Windows' uxtheme.dll that the program calls:
 * MyProgressBar.OnHandleCreated calls SetWindowTheme(hWnd, "", "") to turn off visual-style
 * theming of its progress bars. Mono's Windows Forms draws no Windows themes, so there is
 * nothing to turn off: it answers S_OK (0). Mono finds it as libuxtheme.so on LD_LIBRARY_PATH.
 * Build: gcc -shared -fPIC -o libuxtheme.so uxtheme.c
 */
int SetWindowTheme(void *hwnd, const void *sub_app_name, const void *sub_id_list)
{
    (void)hwnd; (void)sub_app_name; (void)sub_id_list;
    return 0;
}

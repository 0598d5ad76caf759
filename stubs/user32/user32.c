/* Stand-in for the Windows user32 library: HideCaret, which the faceplate calls on every slow
 * refresh. There is no Windows caret here, so it reports success. */
int HideCaret(int hwnd)
{
	(void)hwnd;
	return 1;
}

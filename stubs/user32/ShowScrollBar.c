/* Stand-in for user32.dll's ShowScrollBar, which Mono's Windows Forms does not provide: the
   scroll bar is left as the panel's AutoScroll sets it, and the call reports success.
   QuaroDex's QuaroDex.dll.config maps user32.dll to this library. */
int ShowScrollBar(void *hWnd, int wBar, int bShow)
{
    return 1;
}

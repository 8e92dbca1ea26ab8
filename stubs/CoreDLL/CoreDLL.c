/*
 * Stand-in for CoreDLL.dll, the Windows CE system library that SellaTorMobile imports ShowWindow
 * from. Built as libCoreDLL.so, which Mono's DllImport("CoreDLL.dll") finds beside the exe.
 * ShowWindow(hWnd, SW_MINIMIZE) iconifies the form's top-level X11 window (the window manager
 * does the iconifying); other commands do nothing.
 */
#include <X11/Xlib.h>

#define SW_MINIMIZE 6

int ShowWindow(Window hWnd, long nCmdShow)
{
    Display *display;
    Window window = hWnd, root, parent, *children;
    unsigned int count;
    int result;

    if (nCmdShow != SW_MINIMIZE)
        return 0;
    display = XOpenDisplay(NULL);
    if (display == NULL)
        return 0;
    /* Mono's form handle is its client window: walk up to the child of the root. */
    while (XQueryTree(display, window, &root, &parent, &children, &count)) {
        if (children != NULL)
            XFree(children);
        if (parent == root)
            break;
        window = parent;
    }
    result = XIconifyWindow(display, window, DefaultScreen(display));
    XCloseDisplay(display);
    return result != 0;
}

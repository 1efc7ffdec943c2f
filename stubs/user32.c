/* Stand-in for the Windows window functions of user32.dll (EnumWindows, GetClassNameA,
   GetWindowTextA) over X11: it answers from the top-level windows of the display in $DISPLAY.
   Build: gcc -shared -fPIC -o stubs/libuser32.so stubs/user32.c -lX11 */
#include <string.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>

typedef int (*EnumWindowsCallback)(int hWnd, int lParam);

static Display *display;

/* A window may close while it is read: its error is ignored and it reads as empty. */
static int ignore_error(Display *d, XErrorEvent *e) { return 0; }

static Display *get_display(void)
{
    if (!display && (display = XOpenDisplay(NULL)))
        XSetErrorHandler(ignore_error);
    return display;
}

static int copy_text(const char *text, char *buffer, int size)
{
    int length = text ? strlen(text) : 0;
    if (size <= 0) return 0;
    if (length > size - 1) length = size - 1;
    memcpy(buffer, text ? text : "", length);
    buffer[length] = '\0';
    return length;
}

int EnumWindows(EnumWindowsCallback callback, int lParam)
{
    Window root, parent, *children = NULL;
    unsigned int count, i;
    Display *d = get_display();
    if (!d || !XQueryTree(d, DefaultRootWindow(d), &root, &parent, &children, &count))
        return 0;
    for (i = 0; i < count; i++)
        if (!callback((int)children[i], lParam)) break;
    if (children) XFree(children);
    return 1;
}

int GetClassNameA(int hWnd, char *buffer, int size)
{
    XClassHint hint = { NULL, NULL };
    Display *d = get_display();
    int length;
    if (d) XGetClassHint(d, (Window)hWnd, &hint);
    length = copy_text(hint.res_class, buffer, size);
    if (hint.res_name) XFree(hint.res_name);
    if (hint.res_class) XFree(hint.res_class);
    return length;
}

int GetWindowTextA(int hWnd, char *buffer, int size)
{
    char *title = NULL;
    Display *d = get_display();
    int length;
    if (d) XFetchName(d, (Window)hWnd, &title);
    length = copy_text(title, buffer, size);
    if (title) XFree(title);
    return length;
}

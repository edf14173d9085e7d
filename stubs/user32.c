/* Stand-in for the Windows host DLL user32.dll: the three calls that mainForm makes
 * (FindWindowA, ShowWindow, SetForegroundWindow), done on the X server of $DISPLAY.
 * A window handle is the X window id. Mono loads this as libuser32.so for "user32.dll".
 * Build: gcc -shared -fPIC -o libuser32.so user32.c -lX11 */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <stdint.h>
#include <string.h>

static Display *display;
static int failed;

static int note_error(Display *d, XErrorEvent *e) { failed = 1; return 0; }

static Display *open_display(void)
{
    if (!display && (display = XOpenDisplay(NULL)))
        XSetErrorHandler(note_error);
    return display;
}

static Window find_titled(Window w, const char *title)
{
    Window root, parent, *children, found = 0;
    unsigned int count, i;
    char *name = NULL;
    if (XFetchName(display, w, &name) && name) {
        int same = strcmp(name, title) == 0;
        XFree(name);
        if (same) return w;
    }
    if (!XQueryTree(display, w, &root, &parent, &children, &count)) return 0;
    for (i = 0; i < count && !found; i++) found = find_titled(children[i], title);
    if (children) XFree(children);
    return found;
}

/* The class name is not looked at: mainForm passes NULL, which matches any class. */
intptr_t FindWindowA(const char *class_name, const char *window_name)
{
    if (!window_name || !open_display()) return 0;
    return (intptr_t)find_titled(DefaultRootWindow(display), window_name);
}

static int finish(void)
{
    XSync(display, False);
    return !failed;
}

int ShowWindow(intptr_t hwnd, int show)
{
    if (!open_display()) return 0;
    failed = 0;
    XMapRaised(display, (Window)hwnd);
    return finish();
}

int SetForegroundWindow(intptr_t hwnd)
{
    if (!open_display()) return 0;
    failed = 0;
    XRaiseWindow(display, (Window)hwnd);
    XSetInputFocus(display, (Window)hwnd, RevertToParent, CurrentTime);
    return finish();
}

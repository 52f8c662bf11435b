/* Stand-in for Windows' user32.dll, which can't be had here: the calls that SCAPI.VB makes,
   done on the X display with Xlib (and libXRes for the process that owns a window). */
#include <X11/Xlib.h>
#include <X11/extensions/XRes.h>

static Display *display;

static int ignore_error(Display *d, XErrorEvent *e) { return 0; }

static Display *x(void)
{
    if (!display) {
        XSetErrorHandler(ignore_error);
        display = XOpenDisplay(NULL);
    }
    return display;
}

Window GetFocus(void)
{
    Window focus;
    int revert;
    XGetInputFocus(x(), &focus, &revert);
    return focus == PointerRoot ? None : focus;
}

Window GetForegroundWindow(void) { return GetFocus(); }

unsigned int GetWindowThreadProcessId(Window window, unsigned int *pid)
{
    XResClientIdSpec spec = { window, XRES_CLIENT_ID_PID_MASK };
    XResClientIdValue *ids;
    long count;
    *pid = 0;
    if (XResQueryClientIds(x(), 1, &spec, &count, &ids) == Success) {
        for (long i = 0; i < count && !*pid; i++) {
            pid_t owner = XResGetClientPid(&ids[i]);
            if (owner > 0) *pid = owner;
        }
        XResClientIdsDestroy(count, ids);
    }
    return *pid;
}

int IsIconic(Window window)
{
    XWindowAttributes attributes;
    return XGetWindowAttributes(x(), window, &attributes) && attributes.map_state == IsUnmapped;
}

int ShowWindowAsync(Window window, int command)
{
    if (command == 9) XMapRaised(x(), window);
    XFlush(x());
    return 1;
}

int SetForegroundWindow(Window window)
{
    XRaiseWindow(x(), window);
    XSetInputFocus(display, window, RevertToParent, CurrentTime);
    XSync(display, False);
    return GetFocus() == window;
}

int BlockInput(int block)
{
    Window root = DefaultRootWindow(x());
    if (!block) {
        XUngrabPointer(display, CurrentTime);
        XUngrabKeyboard(display, CurrentTime);
        XSync(display, False);
        return 1;
    }
    int pointer = XGrabPointer(display, root, False, 0, GrabModeAsync, GrabModeAsync, None, None, CurrentTime);
    int keyboard = XGrabKeyboard(display, root, False, GrabModeAsync, GrabModeAsync, CurrentTime);
    return pointer == GrabSuccess && keyboard == GrabSuccess;
}

/*
 * Stand-in for Windows' user32 clipboard-viewer chain, for running Swift Clipboard under Mono on X11.
 * Built as libuser32.so beside SwiftClipboard.exe, so that `Declare ... Lib "user32"` finds it.
 * It holds the one member that the form calls from that library, SetClipboardViewer. The viewer gets
 * WM_DRAWCLIPBOARD once on registering and again each time the X clipboard (the CLIPBOARD selection)
 * changes owner. The message is an X ClientMessage of type _SWF_PostMessageAtom, which Mono's X11
 * driver turns into a posted message for the window.
 */
#include <X11/Xlib.h>
#include <X11/extensions/Xfixes.h>
#include <pthread.h>
#include <stdint.h>

#define WM_DRAWCLIPBOARD 0x308

static volatile intptr_t first_viewer;
static int listening;

static void post_draw_clipboard(Display *display, intptr_t hwnd)
{
    XEvent event = {0};
    event.xclient.type = ClientMessage;
    event.xclient.window = (Window)hwnd;
    event.xclient.message_type = XInternAtom(display, "_SWF_PostMessageAtom", False);
    event.xclient.format = 32;
    event.xclient.data.l[0] = hwnd;
    event.xclient.data.l[1] = WM_DRAWCLIPBOARD;
    XSendEvent(display, (Window)hwnd, False, NoEventMask, &event);
    XFlush(display);
}

/* Runs on its own display connection and tells the first viewer of each new CLIPBOARD owner. */
static void *listen_clipboard(void *arg)
{
    Display *display = arg;
    int event_base, error_base;
    XEvent event;
    if (!XFixesQueryExtension(display, &event_base, &error_base))
        return NULL;
    XFixesSelectSelectionInput(display, DefaultRootWindow(display), XInternAtom(display, "CLIPBOARD", False),
                               XFixesSetSelectionOwnerNotifyMask);
    for (;;) {
        XNextEvent(display, &event);
        if (event.type == event_base + XFixesSelectionNotify && first_viewer)
            post_draw_clipboard(display, first_viewer);
    }
    return NULL;
}

/* Makes hwnd the first viewer and returns the one that was first before it (0 at the start). */
intptr_t SetClipboardViewer(intptr_t hwnd)
{
    intptr_t previous = first_viewer;
    pthread_t thread;
    Display *display = XOpenDisplay(NULL);
    first_viewer = hwnd;
    if (!display)
        return previous;
    post_draw_clipboard(display, hwnd);
    XCloseDisplay(display);
    if (!listening) {
        display = XOpenDisplay(NULL);
        if (display && pthread_create(&thread, NULL, listen_clipboard, display) == 0) {
            pthread_detach(thread);
            listening = 1;
        }
    }
    return previous;
}

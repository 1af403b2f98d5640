/*
 * Stand-in for Windows' user32 clipboard-viewer chain, for running Swift Clipboard under Mono on X11.
 * Built as libuser32.so beside SwiftClipboard.exe, so that `Declare ... Lib "user32"` finds it.
 * It holds the two members that the form calls from that library, SetClipboardViewer and
 * ChangeClipboardChain, for the viewers of this process. The first viewer gets WM_DRAWCLIPBOARD once on
 * registering and again each time the X clipboard (the CLIPBOARD selection) changes owner. Messages are
 * X ClientMessages of type _SWF_PostMessageAtom, which Mono's X11 driver turns into posted messages.
 */
#include <X11/Xlib.h>
#include <X11/extensions/Xfixes.h>
#include <pthread.h>
#include <stdint.h>

#define WM_DRAWCLIPBOARD 0x308
#define WM_CHANGECBCHAIN 0x30D

static volatile intptr_t first_viewer;
static int listening;

static void post_message(Display *display, intptr_t hwnd, long msg, intptr_t wparam, intptr_t lparam)
{
    XEvent event = {0};
    event.xclient.type = ClientMessage;
    event.xclient.window = (Window)hwnd;
    event.xclient.message_type = XInternAtom(display, "_SWF_PostMessageAtom", False);
    event.xclient.format = 32;
    event.xclient.data.l[0] = hwnd;
    event.xclient.data.l[1] = msg;
    event.xclient.data.l[2] = wparam;
    event.xclient.data.l[3] = lparam;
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
            post_message(display, first_viewer, WM_DRAWCLIPBOARD, 0, 0);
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
    post_message(display, hwnd, WM_DRAWCLIPBOARD, 0, 0);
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

/* Takes hwnd out of the chain. Where it is first, next takes its place; else the first viewer gets
 * WM_CHANGECBCHAIN (wParam hwnd, lParam next) to pass along to the viewer before hwnd. */
int ChangeClipboardChain(intptr_t hwnd, intptr_t next)
{
    Display *display;
    if (first_viewer == hwnd) {
        first_viewer = next;
        return 0;
    }
    display = XOpenDisplay(NULL);
    if (!display)
        return 0;
    post_message(display, first_viewer, WM_CHANGECBCHAIN, hwnd, next);
    XCloseDisplay(display);
    return 0;
}

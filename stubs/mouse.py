#!/usr/bin/env python3
"""Stand-in mice for the MultiMouse classes (with stubs/user32.c as user32): each call is one
movement of the named device, written as <n>.input in MULTIMOUSE_DIR (default /tmp/multimouse) and
posted as WM_INPUT (lParam n) to the window that registered for raw input, the way Mono takes a
posted Windows message: an X11 ClientMessage of type _SWF_PostMessageAtom on $DISPLAY.
Start: python3 stubs/mouse.py DEVICE_ID DX DY [BUTTON_FLAGS [BUTTON_DATA]]
"""
import ctypes
import itertools
import os
import sys

WM_INPUT = 0xFF


class ClientMessage(ctypes.Structure):
    _fields_ = [("type", ctypes.c_int), ("serial", ctypes.c_ulong), ("send_event", ctypes.c_int),
                ("display", ctypes.c_void_p), ("window", ctypes.c_ulong), ("message_type", ctypes.c_ulong),
                ("format", ctypes.c_int), ("l", ctypes.c_long * 5)]


class Event(ctypes.Union):
    _fields_ = [("xclient", ClientMessage), ("pad", ctypes.c_long * 24)]


def main():
    device, dx, dy = sys.argv[1], int(sys.argv[2]), int(sys.argv[3])
    flags = int(sys.argv[4]) if len(sys.argv) > 4 else 0
    data = int(sys.argv[5]) if len(sys.argv) > 5 else 0
    folder = os.environ.get("MULTIMOUSE_DIR") or "/tmp/multimouse"
    with open(os.path.join(folder, "target")) as f:
        window = int(f.read())
    for n in itertools.count(1):
        try:
            fd = os.open(os.path.join(folder, f"{n}.input"), os.O_WRONLY | os.O_CREAT | os.O_EXCL)
            break
        except FileExistsError:
            continue
    os.write(fd, f"{device} {dx} {dy} {flags} {data}\n".encode())
    os.close(fd)

    x11 = ctypes.cdll.LoadLibrary("libX11.so.6")
    x11.XOpenDisplay.restype = ctypes.c_void_p
    x11.XOpenDisplay.argtypes = [ctypes.c_char_p]
    x11.XInternAtom.restype = ctypes.c_ulong
    x11.XInternAtom.argtypes = [ctypes.c_void_p, ctypes.c_char_p, ctypes.c_int]
    x11.XSendEvent.argtypes = [ctypes.c_void_p, ctypes.c_ulong, ctypes.c_int, ctypes.c_long, ctypes.POINTER(Event)]
    x11.XFlush.argtypes = [ctypes.c_void_p]
    x11.XCloseDisplay.argtypes = [ctypes.c_void_p]
    display = x11.XOpenDisplay(None)
    if not display:
        sys.exit("cannot open display")
    event = Event()
    event.xclient.type = 33  # ClientMessage
    event.xclient.display = display
    event.xclient.window = window
    event.xclient.message_type = x11.XInternAtom(display, b"_SWF_PostMessageAtom", 0)
    event.xclient.format = 32
    event.xclient.l[0] = window
    event.xclient.l[1] = WM_INPUT
    event.xclient.l[2] = 0
    event.xclient.l[3] = n
    x11.XSendEvent(display, window, 0, 0, ctypes.byref(event))
    x11.XFlush(display)
    x11.XCloseDisplay(display)


if __name__ == "__main__":
    main()

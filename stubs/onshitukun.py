#!/usr/bin/env python3
"""Stand-in for the 温湿くん serial temperature and humidity sensor: a device on a pty that answers
each byte 0x7F with "<t>/<h>" and a 0 byte. It prints the pty's path (the driver's ComPort).
Start: python3 stubs/onshitukun.py T/H   (with "--silent" in place of T/H it never answers)
Mono's SerialPort needs stubs/serialshim.c preloaded to open a pty (see README).
"""
import os
import sys
import tty

master, slave = os.openpty()
tty.setraw(master)
print(os.ttyname(slave), flush=True)
answer = None if sys.argv[1] == "--silent" else sys.argv[1].encode("ascii") + b"\0"
while True:
    data = os.read(master, 256)
    if not data:
        break
    if answer is not None and 0x7F in data:
        os.write(master, answer)

#!/usr/bin/env python3
"""Stand-in for the programs that the start menu starts and this source does not hold
(sensordog.exe, SensorMouse.exe, tweetwanko.exe): installed under those names, it records that it
started, and with which arguments, as a line of launched.log beside itself, and ends."""
import os
import sys

with open(os.path.join(os.path.dirname(os.path.abspath(sys.argv[0])), "launched.log"), "a") as log:
    log.write(" ".join([os.path.basename(sys.argv[0])] + sys.argv[1:]) + "\n")

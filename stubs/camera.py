#!/usr/bin/env python3
"""Stand-in for the camera: its shutter is open while the serial port is held open (RTS up).

Makes a pseudo-terminal, links its slave side as CAMERA_PORT (default /dev/ttyUSB0), and prints
one line for each exposure: when the port was opened, when it was closed and how long it stayed
open. With CAMERA_LOG set, each line is also appended to that file. The master side sees POLLHUP
while no one holds the slave open."""
import datetime, os, select, signal, sys, time

port = os.environ.get('CAMERA_PORT', '/dev/ttyUSB0')
log = os.environ.get('CAMERA_LOG')
master, slave = os.openpty()
if os.path.lexists(port):
    os.unlink(port)
os.symlink(os.ttyname(slave), port)
os.close(slave)
signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
poll = select.poll()
poll.register(master, select.POLLIN)


def is_open():
    events = poll.poll(0)
    hung_up = bool(events and events[0][1] & select.POLLHUP)
    if events and events[0][1] & select.POLLIN and not hung_up:
        os.read(master, 4096)
    return not hung_up


try:
    while True:
        if not is_open():
            time.sleep(0.001)
            continue
        opened = datetime.datetime.now()
        while is_open():
            time.sleep(0.001)
        closed = datetime.datetime.now()
        line = 'exposure opened %s closed %s lasted %d ms' % (
            opened.strftime('%H:%M:%S.%f')[:-3], closed.strftime('%H:%M:%S.%f')[:-3],
            (closed - opened).total_seconds() * 1000)
        print(line, flush=True)
        if log:
            with open(log, 'a') as f:
                f.write(line + '\n')
finally:
    os.unlink(port)

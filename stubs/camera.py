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


def is_open(timeout):
    """Waits up to timeout ms (None: no limit) for a hang-up or data, and drops the data."""
    for _, events in poll.poll(timeout):
        if events & select.POLLHUP:
            return False
        os.read(master, 4096)
    return True


try:
    while True:
        while not is_open(0):
            time.sleep(0.001)
        opened = datetime.datetime.now()
        while is_open(None):
            pass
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

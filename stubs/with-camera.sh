#!/bin/sh
# Runs a command beside the camera stand-in (camera.py), with the modem-line stand-in
# (modemlines.c) preloaded, and stops the camera when the command ends.
here=$(cd "$(dirname "$0")" && pwd)
gcc -shared -fPIC -O2 -o "$here/modemlines.so" "$here/modemlines.c" -ldl || exit 1
export CAMERA_PORT="${CAMERA_PORT:-/dev/ttyUSB0}" CAMERA_LOG="${CAMERA_LOG:-/tmp/camera.log}"
rm -f "$CAMERA_PORT"
python3 "$here/camera.py" &
camera=$!
trap 'kill $camera' EXIT
trap 'exit 1' INT TERM HUP
while [ ! -e "$CAMERA_PORT" ]; do sleep 0.1; done
LD_PRELOAD="$here/modemlines.so" "$@"

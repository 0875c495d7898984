#!/bin/bash
# Stand-in for the collection device, not the device itself: usage device.sh PORT FILE.
# socat makes a pseudo-terminal whose program end is linked at PORT; each one-byte request the
# program writes there is answered with FILE's bytes as they are: a sample ends with the device's
# Ctrl-Z, and one cut short stands for a device that stops sending.
# Stopping this script's process id stops socat, which ends the answering loop too.
if [ "$1" = --answer ]; then
    while read -r -n1 _; do cat "$2"; done
    exit 0
fi
exec socat pty,raw,echo=0,link="$1" EXEC:"$0 --answer $2"

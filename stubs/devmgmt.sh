#!/bin/bash
# Stand-in for the Windows device manager devmgmt.msc, which Tools > Device Manager opens so that
# the user can see the robot's COM port. It lists the serial ports present where the program runs:
# as for search_devicemanager.c, a port is a file COM<n> in the current folder (a socat pty link,
# see README) whose target exists.
# Its list goes to standard output and to <its name>.log beside it.
ports=""
for f in COM*; do
    [[ "$f" =~ ^COM[0-9]+$ && -e "$f" ]] && ports="$ports $f"
done
echo "$(basename "$0"): serial ports:${ports:- none}" | tee "$0.log"

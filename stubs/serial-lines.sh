#!/bin/bash
# Stand-in for the PC's serial ports: RS-232C (COM3) and the instrument's USB virtual COM port (COM4).
# Mono opens a port name as a path ("COM3" is ./COM3), so each line is a socat pseudo-terminal linked
# there and joined to the instrument stand-in at 127.0.0.1:PORT. socat keeps the pty's slave side open
# itself, so a line outlives the program's close and the next open works again. serial-devices.txt lists
# the ports for the program's WMI stand-in (src/WmiStandIn.vb); serial-lines.pid holds socat's PIDs.
# Start the program in DIR with LD_PRELOAD=<path>/ptyioctl.so (see ptyioctl.c).
#   serial-lines.sh PORT [DIR]   start the lines in DIR (default: current directory), print the PIDs
#   serial-lines.sh stop [DIR]   end them, remove the links and the lists
cd "${2:-.}" || exit 1
if [ "$1" = stop ]; then
    kill $(cat serial-lines.pid)
    rm -f COM3 COM4 serial-devices.txt serial-lines.pid
    exit
fi
for port in COM3 COM4; do
    socat PTY,link=$port,raw,echo=0 TCP:127.0.0.1:$1 </dev/null >/dev/null 2>&1 &
    echo $!
done > serial-lines.pid
printf '%s\t%s\n' 'Communications Port (COM3)' 'ACPI\PNP0501\1' \
    'BRILAVEL IM3570 (COM4)' 'USB\VID_0000&PID_0000\123456789' > serial-devices.txt
for i in {1..50}; do [ -e COM3 ] && [ -e COM4 ] && break; sleep 0.1; done
cat serial-lines.pid
[ -e COM3 ] && [ -e COM4 ]

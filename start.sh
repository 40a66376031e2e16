#!/usr/bin/env bash
# Starts the wizard: ./start.sh [MODEL] [PORT ...]
# MODEL (DTGRTD100, DTGRTD100W, DTGRTD100BT, DTGRTD100BTW, DTGTC1, DTGTC1W, DPG4091 or DPG4091W)
# starts the gauge stand-in on one end of a pseudo-terminal pair whose other end is the USB serial
# port the program finds. PORT arguments are passed on: the program skips those ports.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
"$here/build.sh" > /dev/null
export USB_SERIAL_LINKS=$(mktemp -d)
export LD_PRELOAD="$here/stubs/bin/modemlines.so" MONO_IOMAP=all
trap 'kill $(jobs -p) 2> /dev/null; rm -rf "$USB_SERIAL_LINKS"' EXIT
case "${1:-}" in DTG*|DPG*)
    socat pty,raw,echo=0,link="$USB_SERIAL_LINKS/usb-FTDI_FT232R_USB_UART_A10K2QX7-if00-port0" \
        pty,raw,echo=0,link="$USB_SERIAL_LINKS/gauge" &
    while [ ! -e "$USB_SERIAL_LINKS/gauge" ] || [ -z "$(ls "$USB_SERIAL_LINKS" | grep usb-)" ]; do sleep 0.1; done
    mono "$here/stubs/GaugeStandIn/bin/Debug/net48/GaugeStandIn.exe" "$USB_SERIAL_LINKS/gauge" "$1" &
    shift
esac
mono "$here/src/bin/Debug/net48/CalibrationWizard.exe" "$@"

#!/usr/bin/env bash
# Starts the wizard: ./start.sh [MODEL] [PORT ...]
# MODEL (DTGRTD100, DTGRTD100W, DTGRTD100BT, DTGRTD100BTW, DTGTC1, DTGTC1W, DPG4091 or DPG4091W)
# starts the gauge stand-in on one end of a pseudo-terminal pair whose other end is the USB serial
# port the program finds, $USB_SERIAL_LINKS/usb-FTDI_FT232R_USB_UART_A10K2QX7-if00-port0 (a new
# temporary folder unless USB_SERIAL_LINKS names one). PORT arguments are passed on: the program
# skips those ports.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
built=$("$here/build.sh" 2>&1) || { echo "$built"; exit 1; }
export USB_SERIAL_LINKS=${USB_SERIAL_LINKS:-$(mktemp -d)}
export LD_PRELOAD="$here/stubs/bin/modemlines.so"
port=$USB_SERIAL_LINKS/usb-FTDI_FT232R_USB_UART_A10K2QX7-if00-port0
trap 'kill $(jobs -p) 2> /dev/null; rm -f "$port" "$USB_SERIAL_LINKS/gauge"' EXIT
case "${1:-}" in DTG*|DPG*)
    mkdir -p "$USB_SERIAL_LINKS"
    socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$USB_SERIAL_LINKS/gauge" &
    while [ ! -e "$port" ] || [ ! -e "$USB_SERIAL_LINKS/gauge" ]; do sleep 0.1; done
    echo "Gauge stand-in $1 on $port"
    mono "$here/stubs/GaugeStandIn/bin/Debug/net48/GaugeStandIn.exe" "$USB_SERIAL_LINKS/gauge" "$1" &
    shift
esac
mono "$here/src/bin/Debug/net48/CalibrationWizard.exe" "$@"

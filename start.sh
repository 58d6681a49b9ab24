#!/usr/bin/env bash
# Starts one program of the suite from bin/ (under xvfb-run when there is no display), with the
# device stand-ins of stubs/ answering on pseudo-terminal pairs:
#   ./start.sh BOOT_18F               PIC18F bootloader stand-in on /dev/ttyUSB0, its memories
#                                     loaded from $BOOT_HEX and $BOOT_I2C_HEX when given
#   ./start.sh BY11250_Instrument     BY11250 Modbus stand-in (node 1) on /dev/ttyUSB1
#   ./start.sh Modbus_Communicator    the same
#   ./start.sh GSM_Commander          GSM modem stand-in on /dev/ttyUSB2
#   ./start.sh BY11250_Config_Editor /lang=it /mode=config [/mc]
#                                     the bootloader stand-in on /dev/ttyUSB0 (edit mode needs none)
# The pairs end when the program ends.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
cd "$here/bin"
name=$1; shift
export MONO_IOMAP=all
lines=$(mktemp -d)
pids=""
trap 'kill $pids 2>/dev/null; rm -rf "$lines"' EXIT
line() { # line LINK MODE [options]: a pty pair, the tool's end at LINK, the stand-in on the other
  local link=$1 mode=$2; shift 2
  socat pty,raw,echo=0,link="$link" pty,raw,echo=0,link="$lines/$mode" & pids="$pids $!"
  for _ in $(seq 50); do [ -e "$lines/$mode" ] && break; sleep 0.1; done
  mono Devices.exe "$mode" "$lines/$mode" "$@" & pids="$pids $!"
}
line /dev/ttyUSB0 boot ${BOOT_HEX:-} ${BOOT_I2C_HEX:-}
line /dev/ttyUSB1 modbus 1
line /dev/ttyUSB2 gsm
export LD_PRELOAD="$here/bin/libptyioctl.so"
if [ -z "${DISPLAY:-}" ]; then xvfb-run -a mono "$name.exe" "$@"; else mono "$name.exe" "$@"; fi

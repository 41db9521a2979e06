#!/usr/bin/env bash
# Starts the program with the keypad unit stand-in on /dev/ttyUSB0 and MariaDB (scripts/mariadb.sh):
# builds the solution and the pty shim (prepare.sh), links the unit stand-in to /dev/ttyUSB0 with socat, and runs
# the program through the launcher with the shim preloaded, under xvfb-run when there is no display.
# The program works in run/ (its SQLite file lands there). Closing it stops what this script started.
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
bash "$top/scripts/prepare.sh"
mkdir -p "${KEYPRESS_RUN_DIR:=$top/run}"

unit="$top/stubs/serial/Unit/bin/Debug/net48/Unit.exe"
# socat ends when the program closes the port; the loop links a fresh unit for the next Connect.
setsid bash -c "while :; do socat PTY,link=/dev/ttyUSB0,raw,echo=0 EXEC:'mono $unit'; sleep 0.2; done" &
loop=$!
trap 'kill -- -$loop' EXIT

launch=(mono "$top/stubs/serial/Launcher/bin/Debug/net48/Launcher.exe"
        "$top/002_TemperatureControlKeyPressTest/src/bin/Debug/net48/TemperatureControlKeyPressTest.exe")
[ -n "${DISPLAY:-}" ] || launch=(xvfb-run -a -s "-screen 0 1920x1080x24" "${launch[@]}")
export FONTCONFIG_FILE="$top/stubs/fonts/fonts.conf"
cd "$KEYPRESS_RUN_DIR"
LD_PRELOAD="$top/stubs/serial/bin/ptyshim.so" "${launch[@]}"

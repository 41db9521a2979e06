#!/usr/bin/env bash
# Builds everything and runs the tests with the pty shim preloaded, under xvfb-run when there is no
# display. The tests start socat and the unit stand-in themselves.
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
bash "$top/scripts/prepare.sh"
export FONTCONFIG_FILE="$top/stubs/fonts/fonts.conf"
run=(dotnet test "$top/tests/Tests.vbproj" --no-build)
[ -n "${DISPLAY:-}" ] || run=(xvfb-run -a -s "-screen 0 1920x1080x24" "${run[@]}")
LD_PRELOAD="$top/stubs/serial/bin/ptyshim.so" "${run[@]}"

#!/usr/bin/env bash
# Shared first steps of start.sh and test.sh: MariaDB up (mariadb.sh), the solution built, and the
# pty shim (stubs/serial/ptyshim.c) built to stubs/serial/bin/ptyshim.so.
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
bash "$top/scripts/mariadb.sh"
dotnet build "$top/KeyPressTest.sln" -nologo -v q
mkdir -p "$top/stubs/serial/bin"
gcc -shared -fPIC -O2 -o "$top/stubs/serial/bin/ptyshim.so" "$top/stubs/serial/ptyshim.c" -ldl

#!/usr/bin/env bash
# Builds and starts the program under Mono, on Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/HouseholdAccountingBook.vbproj -v q -nologo
case "${LANG:-C}" in C|C.*|POSIX) export LANG=en_US.UTF-8 ;; esac
export MONO_IOMAP=all
export PATH="$PWD/stubs/urls:$PATH"  # browser stand-in, see README.md
if [ -z "${DISPLAY:-}" ]; then
    exec xvfb-run -a -s "-screen 0 1400x900x24" mono src/bin/Debug/net48/HouseholdAccountingBook.exe
fi
exec mono src/bin/Debug/net48/HouseholdAccountingBook.exe

#!/usr/bin/env bash
# Builds and starts the program under Mono, on Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/HouseholdAccountingBook.vbproj -v q -nologo
case "${LANG:-C}" in C|C.*|POSIX) export LANG=en_US.UTF-8 ;; esac
export MONO_IOMAP=all
# Stand-in for the ECB rate feed: stubs/ecb served by a local http.server as web proxy, stopped with the program.
PORT=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
( python3 -m http.server --bind 127.0.0.1 "$PORT" --directory stubs/ecb & S=$!
  while kill -0 $$ 2>/dev/null; do sleep 1; done; kill $S ) >/dev/null 2>&1 &
export http_proxy=http://127.0.0.1:$PORT
export PATH="$PWD/stubs/urls:$PATH"  # browser stand-in, see README.md
if [ -z "${DISPLAY:-}" ]; then
    exec xvfb-run -a -s "-screen 0 1400x900x24" mono src/bin/Debug/net48/HouseholdAccountingBook.exe
fi
exec mono src/bin/Debug/net48/HouseholdAccountingBook.exe

#!/usr/bin/env bash
# Starts Kiwi RF: builds if needed, starts the stand-in web service on 127.0.0.1:$KIWI_PORT (8080
# by default) and then the program. Under Xvfb:  xvfb-run -a ./start.sh
# With --offline the program runs out of RF coverage (IXNOLOR_RF_ADAPTER names no adapter) and
# without the server.
set -euo pipefail
cd "$(dirname "$0")"
exe=src/bin/Debug/net48/IxnoLor.exe
if [ ! -f "$exe" ] || [ -n "$(find src stubs -name '*.vb' -newer "$exe" -print -quit)" ]; then
  dotnet build IxnoLor.sln -nologo -v q
fi
mkdir -p /Application            # the device's permanent-memory folder (\Application\KiwiRf)
export MONO_IOMAP=all            # the code's backslash paths
cd src/bin/Debug/net48
if [ "${1:-}" = "--offline" ]; then
  IXNOLOR_RF_ADAPTER=none exec mono IxnoLor.exe
fi
../../../../stubs/KiwiPpcRfServer/start.sh "${KIWI_PORT:-8080}" &
server=$!
trap 'kill $server 2>/dev/null' EXIT
mono IxnoLor.exe

#!/usr/bin/env bash
# Stands in for the real KiwiPpcRf server: builds the stand-in if needed and starts it on
# 127.0.0.1:<port> (in the foreground; stop it with Ctrl+C or kill).
#   stubs/KiwiPpcRfServer/start.sh <port> [working folder]
# The program's web service address is then
#   http://127.0.0.1:<port>/KiwiPpcRfServer/KiwiPpcRfServer.asmx
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
if [ $# -lt 1 ]; then
  echo "usage: $0 <port> [working folder]" >&2
  exit 2
fi
exe="$here/bin/KiwiPpcRfServerHost.exe"
if [ ! -f "$exe" ] || [ ! -f "$here/bin/KiwiPpcRfServer.dll" ] || \
   [ -n "$(find "$here" -path "$here/bin" -prune -o -path "$here/obj" -prune -o -path "$here/Host/obj" -prune -o \
          \( -name '*.vb' -o -name '*.vbproj' \) -newer "$exe" -print -quit)" ]; then
  dotnet build "$here/Host/KiwiPpcRfServerHost.vbproj" -nologo -v q >&2
fi
exec mono "$exe" "$@"

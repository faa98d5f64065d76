#!/usr/bin/env bash
# Stops the modem stand-in that start.sh started.
dir="${MODEM_DIR:-/tmp/brilavik-modem}"
[ -f "$dir/modem.pid" ] && kill "$(cat "$dir/modem.pid")" 2>/dev/null && rm -f "$dir/modem.pid" "$(dirname "$0")/../../out/brilaVik SMS Server/COM3"
exit 0

#!/usr/bin/env bash
# Starts the modem stand-in (modem.py) for the SMS module 041 and its helpers 034/037: a pty linked as
# "out/brilaVik SMS Server/COM3" (port "3" in the module's ModuleSMSComm "3,9600,8,None,1"), its state
# in $MODEM_DIR (default /tmp/brilavik-modem: sent.jsonl, inbox.jsonl). Does nothing when it is running.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
dir="${MODEM_DIR:-/tmp/brilavik-modem}"
link="$here/../../out/brilaVik SMS Server/COM3"
mkdir -p "$dir" "$(dirname "$link")"
if [ -f "$dir/modem.pid" ] && kill -0 "$(cat "$dir/modem.pid")" 2>/dev/null && [ -e "$link" ]; then exit 0; fi
nohup python3 "$here/modem.py" "$dir" "$link" > "$dir/modem.log" 2>&1 &
echo $! > "$dir/modem.pid"
for i in $(seq 50); do [ -e "$link" ] && exit 0; sleep 0.1; done
echo "modem stand-in did not start (see $dir/modem.log)" >&2; exit 1

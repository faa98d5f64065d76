#!/bin/sh
# Stops the report server's stand-in (stubs/ReportServer) that start.sh started.
root=$(cd "$(dirname "$0")/../.." && pwd)
pidfile="$root/out/logs/reportserver.pid"
[ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null
rm -f "$pidfile"
exit 0

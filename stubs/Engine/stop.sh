#!/bin/sh
# Stops the engine server's stand-in (stubs/Engine) that start.sh started.
root=$(cd "$(dirname "$0")/../.." && pwd)
pidfile="$root/out/logs/engine.pid"
[ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null
rm -f "$pidfile"
exit 0

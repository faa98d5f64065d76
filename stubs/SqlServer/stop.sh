#!/usr/bin/env bash
# Stops the SQL Server stand-in that start.sh started.
port="${SQLSTUB_PORT:-1433}"
pidf="${XDG_RUNTIME_DIR:-/tmp}/sqlstub-$port.pid"
[ -f "$pidf" ] && kill "$(cat "$pidf")" 2>/dev/null
rm -f "$pidf"
exit 0

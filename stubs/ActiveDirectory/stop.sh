#!/usr/bin/env bash
# Stops the Active Directory stand-in that start.sh started.
port="${AD_PORT:-389}"
pidf="${XDG_RUNTIME_DIR:-/tmp}/adstub-$port.pid"
[ -f "$pidf" ] && kill "$(cat "$pidf")" 2>/dev/null
rm -f "$pidf"
exit 0

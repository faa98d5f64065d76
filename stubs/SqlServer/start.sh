#!/usr/bin/env bash
# Starts the SQL Server stand-in (out/SqlServer.exe) in the background unless its port already listens,
# and waits until it answers. --fresh recreates the database from db/*.sql.
# Port: $SQLSTUB_PORT (default 1433); data file: $SQLSTUB_DATA (default ~/.local/share/sqlstub/sqlstub.db).
set -eu
root="$(cd "$(dirname "$0")/../.." && pwd)"
port="${SQLSTUB_PORT:-1433}"
run="${XDG_RUNTIME_DIR:-/tmp}/sqlstub-$port"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
if listening; then exit 0; fi
args=()
[ "${1:-}" = "--fresh" ] && args+=(--fresh)
MONO_IOMAP=all nohup mono "$root/out/SqlServer.exe" "${args[@]}" >"$run.log" 2>&1 &
echo $! >"$run.pid"
for _ in $(seq 1 300); do
  if listening; then exit 0; fi
  kill -0 "$(cat "$run.pid")" 2>/dev/null || { cat "$run.log" >&2; exit 1; }
  sleep 0.2
done
echo "SQL Server stand-in did not start; see $run.log" >&2
exit 1

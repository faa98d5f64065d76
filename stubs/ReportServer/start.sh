#!/usr/bin/env bash
# Starts the report server's stand-in (stubs/ReportServer, not part of the product) in the background,
# after the SQL Server stand-in, unless port 11082 already answers; waits until it does. Uses the built out/.
here=$(cd "$(dirname "$0")" && pwd)
root=$(cd "$here/../.." && pwd)
[ -x "$root/stubs/SqlServer/start.sh" ] && "$root/stubs/SqlServer/start.sh"
listening() { (exec 3<>/dev/tcp/127.0.0.1/11082) 2>/dev/null; }
exec 9>"${TMPDIR:-/tmp}/reportserver-standin.lock"
flock 9
listening && exit 0
mkdir -p "$root/out/logs"
cd "$root/out"
nohup mono "$root/out/ReportServer.exe" >"$root/out/logs/reportserver.log" 2>&1 9>&- &
echo $! >"$root/out/logs/reportserver.pid"
for i in $(seq 1 60); do
    listening && exit 0
    sleep 0.5
done
echo "report server stand-in did not start; see out/logs/reportserver.log" >&2
exit 1

#!/usr/bin/env bash
# Starts the Active Directory stand-in (server.js: an LDAP server for 035_eyeShareActiveDirectory serving
# directory.json, domain example.local) in the background on 127.0.0.1 port $AD_PORT (default 389) unless
# that port already listens, and waits until it answers. Installs its npm packages when missing.
set -eu
here="$(cd "$(dirname "$0")" && pwd)"
port="${AD_PORT:-389}"
run="${XDG_RUNTIME_DIR:-/tmp}/adstub-$port"
listening() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
if listening; then exit 0; fi
[ -d "$here/node_modules/ldapjs" ] || (cd "$here" && npm ci --no-audit --no-fund -q >/dev/null)
AD_PORT="$port" nohup node --no-warnings "$here/server.js" >"$run.log" 2>&1 &
echo $! >"$run.pid"
for _ in $(seq 1 100); do
  if listening; then exit 0; fi
  kill -0 "$(cat "$run.pid")" 2>/dev/null || { cat "$run.log" >&2; exit 1; }
  sleep 0.1
done
echo "Active Directory stand-in did not start; see $run.log" >&2
exit 1

#!/usr/bin/env bash
# Builds every project of All.sln, starts the stand-in servers the tests need, and runs every test.
# Run it under a display: xvfb-run -a ./test.sh
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build All.sln -nologo -v q -clp:ErrorsOnly
for s in stubs/*/start.sh; do [ -f "$s" ] && bash "$s"; done
status=0
dotnet test All.sln --no-build -nologo || status=$?
for s in stubs/*/stop.sh; do [ -f "$s" ] && bash "$s" || true; done
exit $status

#!/usr/bin/env bash
# Builds every project of All.sln, starts the stand-in servers the tests need, and runs every test.
# Run it under a display: xvfb-run -a ./test.sh
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build All.sln -nologo -v q -clp:ErrorsOnly
for s in stubs/*/start.sh; do [ -f "$s" ] && bash "$s"; done
dotnet test All.sln --no-build -nologo 2>&1 | tee /tmp/test-run.log
status=${PIPESTATUS[0]}
awk '/(Passed|Failed)! +- Failed: /{gsub(",","");f+=$4;p+=$6} END{print p" passed, "f" failed"}' /tmp/test-run.log
for s in stubs/*/stop.sh; do [ -f "$s" ] && bash "$s" || true; done
exit $status

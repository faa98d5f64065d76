#!/usr/bin/env bash
# Builds every project of All.sln, starts the stand-in servers the tests need, and runs every test.
# Run it under a display: xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" ./test.sh
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build All.sln -nologo -v q -clp:ErrorsOnly
for s in stubs/*/start.sh; do [ -f "$s" ] && bash "$s"; done
# one test project at a time: they share the stand-in servers and their database
dotnet test All.sln --no-build -nologo -m:1 2>&1 | tee /tmp/test-run.log
status=${PIPESTATUS[0]}
# a test project that failed is run once more on its own, on freshly started stand-in servers (they are
# shared, and a write lock left by one project's session can hold up the next)
failed=$(grep -oE "^Failed! .* - [A-Za-z.]+\.Tests\.dll" /tmp/test-run.log | grep -oE "[A-Za-z.]+\.Tests\.dll$" || true)
# and so is one whose test process crashed (Mono's WinForms, now and then: "Test Run Aborted")
failed=$(echo $failed $(awk '/^Test run for /{n=split($4, p, "/"); dll=p[n]} /^Test Run Aborted/{print dll}' /tmp/test-run.log))
if [ "$status" != 0 ] && [ -n "$failed" ]; then
  status=0
  for s in stubs/*/stop.sh; do [ -f "$s" ] && bash "$s" || true; done
  for s in stubs/*/start.sh; do [ -f "$s" ] && bash "$s"; done
  for dll in $failed; do
    echo "Running tests/${dll%.dll} again"
    dotnet test "tests/${dll%.dll}" --no-build -nologo 2>&1 | tee -a /tmp/test-rerun.log
    [ "${PIPESTATUS[0]}" = 0 ] || status=1
  done
fi
awk '/(Passed|Failed)! +- Failed: /{gsub(",","");f+=$4;p+=$6} END{print p" passed, "f" failed (first run)"}' /tmp/test-run.log
for s in stubs/*/stop.sh; do [ -f "$s" ] && bash "$s" || true; done
exit $status

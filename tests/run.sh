#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono with a virtual display.
# Installs what is missing first (setup.sh: Mono, Xvfb, poppler-utils, xdg-utils, the CUPS PDF printer).
set -euo pipefail
cd "$(dirname "$0")/.."
bash setup.sh
dotnet build tests/BlackBoxCore.Tests.vbproj -nologo -v:q
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
LOG="$(mktemp)"
MONO_IOMAP=all xvfb-run -a mono "$RUNNER" tests/bin/Debug/net48/BlackBoxCore.Tests.dll -parallel none "$@" > >(tee "$LOG") 2>&1 &
PID=$!
# Mono sometimes spins for ever while unloading the tests' AppDomain, after every test has
# finished. Give the runner 30 seconds after it reports the end, then stop it and judge the run
# by what it reported.
while kill -0 "$PID" 2>/dev/null && ! grep -q "^  Finished:" "$LOG"; do sleep 1; done
for _ in $(seq 30); do kill -0 "$PID" 2>/dev/null || break; sleep 1; done
STATUS=0
if kill -0 "$PID" 2>/dev/null; then
  pkill -KILL -P "$PID" 2>/dev/null || true
  wait "$PID" 2>/dev/null || true
  echo "(runner stopped after the end of the run)"
else
  wait "$PID" || STATUS=$?
  # Mono may also end the runner with an error while finalizing that AppDomain, before the
  # summary: then too the run is judged by what it reported.
  if grep -q "^  Finished:" "$LOG" && ! grep -q "TEST EXECUTION SUMMARY" "$LOG"; then STATUS=0; fi
fi
if grep -q "\[FAIL\]" "$LOG"; then STATUS=1; fi
exit $STATUS

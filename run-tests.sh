#!/usr/bin/env bash
# Builds the program and runs the Visual Basic xunit tests under Mono and Xvfb;
# ends with the plain line "N passed, N failed" and exits non-zero on any failure.
set -o pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
log=$(mktemp)
# Now and then Mono dies in native code (a corrupted heap found as libgdiplus or SQLite frees memory, at any test)
# and may then hang in its crash reporter: such a run is cut off after 10 minutes and, having no result, run again,
# up to three runs in all.
for try in 1 2 3; do
  timeout -k 10 600 xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/velriDex.Tests/velriDex.Tests.vbproj --logger "console;verbosity=normal" 2>&1 | tee "$log"
  rc=${PIPESTATUS[0]}
  grep -q "Native Crash Reporting" "$log" || break
  pkill -KILL -f testhost.net48.exe
done
line=$(grep -E "^Total tests: *[0-9]+" "$log" | tail -1)
passed=$(grep -E "^ +Passed: *[0-9]+$" "$log" | tail -1 | grep -oE "[0-9]+")
failed=$(grep -E "^ +Failed: *[0-9]+$" "$log" | tail -1 | grep -oE "[0-9]+")
echo "${passed:-0} passed, ${failed:-0} failed"
[ "$rc" -eq 0 ] && [ -n "$line" ] && [ "${failed:-0}" -eq 0 ]

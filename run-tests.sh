#!/usr/bin/env bash
# Builds the program and runs the Visual Basic xunit tests under Mono and Xvfb;
# ends with the plain line "N passed, N failed" and exits non-zero on any failure.
set -o pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
log=$(mktemp)
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/velriDex.Tests/velriDex.Tests.vbproj --logger "console;verbosity=normal" 2>&1 | tee "$log"
rc=${PIPESTATUS[0]}
line=$(grep -E "^Total tests: *[0-9]+" "$log" | tail -1)
passed=$(grep -E "^ +Passed: *[0-9]+$" "$log" | tail -1 | grep -oE "[0-9]+")
failed=$(grep -E "^ +Failed: *[0-9]+$" "$log" | tail -1 | grep -oE "[0-9]+")
echo "${passed:-0} passed, ${failed:-0} failed"
[ "$rc" -eq 0 ] && [ -n "$line" ] && [ "${failed:-0}" -eq 0 ]

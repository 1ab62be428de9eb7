#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/BelreDor.Tests/BelreDor.Tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# The serial line with two simulated meters (addresses 11 and 12) that the job tests talk to.
trap stubs/line/stop-line.sh EXIT
eval "$(stubs/line/start-line.sh 11 12)"
# The program saves its settings under HOME: give the tests a fresh one.
export HOME="$(mktemp -d)"
log="$HOME/tests.log"
set +e
xvfb-run -a mono "$runner" tests/BelreDor.Tests/bin/Debug/net48/BelreDor.Tests.dll -noshadow -parallel none "$@" | tee "$log"
status=${PIPESTATUS[0]}
set -e
line=$(grep -E "^ *=== TEST EXECUTION SUMMARY|Total: [0-9]+" "$log" | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line"); skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit $status

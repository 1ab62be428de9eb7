#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under mono on a virtual display. Each test
# class gets a program and a serial line with simulated meters of its own, so that what one class
# leaves on the meters or in the program can't reach another. Arguments: test class names to run
# (default: all).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/BelreDor.Tests/BelreDor.Tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
classes=("$@")
[ ${#classes[@]} -gt 0 ] || classes=($(grep -ho '^Public Class [A-Za-z0-9_]*Tests[A-Za-z0-9_]*' tests/BelreDor.Tests/*.vb | awk '{print $3}' | sort))
trap stubs/line/stop-line.sh EXIT
home="$(mktemp -d)"
passed=0; failed=0; skipped=0; status=0
for class in "${classes[@]}"; do
    # The serial line with two simulated meters (addresses 11 and 12) that the job tests talk to.
    (
        eval "$(stubs/line/start-line.sh 11 12)"
        # The program saves its settings under HOME: each class starts from the shipped ones.
        export HOME="$home/$class"; mkdir -p "$HOME"
        # The counts come from the runner's summary: Mono's clean-up of the program's windows may
        # still fail once the summary is out.
        xvfb-run -a mono "$runner" tests/BelreDor.Tests/bin/Debug/net48/BelreDor.Tests.dll \
            -noshadow -noappdomain -parallel none -class "BelreDor.Tests.$class" | tee "$HOME/tests.log"
    ) || true
    line=$(grep -E "Total: [0-9]+" "$home/$class/tests.log" | tail -1) || { status=1; failed=$((failed + 1)); continue; }
    t=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); f=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line")
    e=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line"); s=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
    passed=$((passed + t - f - s)); failed=$((failed + f + e)); skipped=$((skipped + s))
    [ $((f + e)) -eq 0 ] || status=1
done
echo "$passed passed, $failed failed, $skipped skipped"
exit $status

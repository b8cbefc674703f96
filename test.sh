#!/usr/bin/env bash
# Builds every part (the program, its stand-ins and the tests) and runs the tests under Mono in a
# virtual X display. The last line is "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build tests/SURFControl.Tests/SURFControl.Tests.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp)
(cd tests/SURFControl.Tests/bin/Debug/net48 &&
 MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x900x24" mono "$runner" SURFControl.Tests.dll -parallel none -noshadow "$@") | tee "$out"
summary=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" "$out" | tail -n 1)
rm -f "$out"
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$summary")
[ -n "$summary" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$((failed + errors))" -eq 0 ] && [ "$total" -gt 0 ]

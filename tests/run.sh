#!/usr/bin/env bash
# Builds every project and runs all tests under Mono; ends with the line "N passed, N failed".
# Forms are shown, so DISPLAY must name an X server (Xvfb in CI).
set -o pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build E_Rechnung.slnx -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
log=$(mktemp)
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
LANG=de_DE.UTF-8 timeout 1800 mono "$runner" tests/ERechnung.Tests/bin/Debug/net48/ERechnung.Tests.dll -parallel none -noshadow "$@" | tee "$log"
status=$?
total=$(grep -oP 'Total: \K\d+' "$log" | tail -1)
f=$(grep -oP 'Failed: \K\d+' "$log" | tail -1); e=$(grep -oP 'Errors: \K\d+' "$log" | tail -1)
failed=$(( ${f:-0} + ${e:-0} ))
skipped=$(grep -oP 'Skipped: \K\d+' "$log" | tail -1); skipped=${skipped:-0}
[ -n "$total" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$(( total - failed - skipped )) passed, $failed failed"
rm -f "$log"
exit $status

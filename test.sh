#!/usr/bin/env bash
# Builds every part and runs all tests under Mono; ends with a line "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build EQSample.All.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
xvfb-run -a mono "$runner" tests/*/bin/Debug/*.Tests.dll -parallel none -noshadow 2>&1 | tee "$log"
status=$?
awk -F'[:,] *' '/Total: +[0-9]+, Errors/ { t += $2; e += $4; f += $6; s += $8 }
    END { printf "%d passed, %d failed\n", t - e - f - s, e + f; exit (e + f > 0) }' "$log" || status=1
rm -f "$log"
exit $status

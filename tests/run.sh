#!/usr/bin/env bash
# Builds everything and runs all tests under mono inside xvfb-run; the last line reads "N passed, N failed".
cd "$(dirname "$0")/.." || exit 1
dotnet build ZenmeZo.slnx -nologo -v q || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
out=$(mktemp)
xvfb-run -a mono "$runner" tests/bin/Debug/net48/ZenmeZo.Tests.dll -noappdomain -parallel none | tee "$out"
status=${PIPESTATUS[0]}
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out" | tail -1 |
  awk -F'[:,] *' '{ print $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed" }'
exit "$status"

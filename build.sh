#!/usr/bin/env bash
# Builds every part and runs all tests under Mono (see README).
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
projects=(
  001_ResourceService/src/ResourceService.vbproj
  002_GALVANO/src/App.vbproj
  tests/DataBuses.Tests/DataBuses.Tests.csproj
  tests/ResourceService.Tests/ResourceService.Tests.vbproj
  tests/App.Tests/App.Tests.vbproj
)
for p in "${projects[@]}"; do
  dotnet build "$p" -nologo -clp:ErrorsOnly || exit 1
done
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
passed=0; failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  # The GUI tests drive WinForms under Mono and Xvfb, which now and then loses a window message:
  # a whole assembly that fails or hangs is run again, up to five times.
  for attempt in 1 2 3 4 5; do
    out=$(timeout 180 xvfb-run -a mono "$runner" "$dll" 2>&1); echo "$out"
    line=$(echo "$out" | grep -E 'Total: [0-9]+' | tail -1)
    if [ -n "$line" ] && echo "$line" | grep -q 'Errors: 0, Failed: 0'; then break; fi
    echo "$(basename "$dll"): attempt $attempt did not pass"
    pkill -f xunit.console.exe; pkill -f ResourceService.exe; sleep 1
  done
  if [ -z "$line" ]; then failed=$((failed+1)); continue; fi
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  bad=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+), Failed: ([0-9]+).*/\1+\2/')
  bad=$((bad)); failed=$((failed+bad)); passed=$((passed+total-bad))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]

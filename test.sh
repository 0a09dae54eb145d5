#!/usr/bin/env bash
# Builds the solution and runs every test project under tests/ with xunit's console runner under
# Mono (windows under xvfb-run). Last line: "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build Galtarix.slnx -c Release -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
passed=0; failed=0
for dll in tests/*/bin/Release/*.Tests.dll; do
  [ -e "$dll" ] || continue
  out=$(timeout 900 xvfb-run -a mono "$runner" "$dll" -noshadow -parallel none 2>&1)
  echo "$out"
  line=$(echo "$out" | grep -E "^=== TEST EXECUTION SUMMARY|Total: [0-9]+" | grep -oE "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" | tail -1)
  if [ -z "$line" ]; then failed=$((failed + 1)); echo "no result from $dll"; continue; fi
  t=$(echo "$line" | sed -E 's/Total: ([0-9]+).*/\1/'); e=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + t - f - s)); failed=$((failed + f + e))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

#!/bin/bash
# Builds the solution and runs every test assembly under Mono and Xvfb; the last line is "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
PROJECTS="${PROJECTS:-SVEDBERG.sln}"
for p in $PROJECTS; do dotnet build "$p" -nologo -v q || exit 1; done
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe)
passed=0; failed=0; status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  [ -f "$dll" ] || continue
  out=$(xvfb-run -a mono "$RUNNER" "$dll" -noshadow -parallel none 2>&1); rc=$?
  echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -1)
  t=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); e=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/'); f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  [ -n "$line" ] || { f=1; t=1; e=0; s=0; }
  passed=$((passed + t - f - s)); failed=$((failed + f + e))
  [ $rc -eq 0 ] || status=1
done
echo "$passed passed, $failed failed"
[ $failed -eq 0 ] && exit $status || exit 1

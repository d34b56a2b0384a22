#!/usr/bin/env bash
# Builds every program of the shipment and runs all tests; ends with "N passed, N failed".
# Needs a display (a real one or Xvfb: xvfb-run -a ./test.sh), Mono and the PostgreSQL 15 binaries.
set -u
cd "$(dirname "$0")"
# The tests get a SQL Server stand-in store of their own; the programs' one (start.sh) is stopped first,
# as both listen on the same ports, and this one is stopped at the end.
env -u SQLSERVER_STUB_DATA bash stubs/sqlserver/stop.sh
export SQLSERVER_STUB_DATA=/var/tmp/sqlserver-stub-tests
trap 'bash stubs/sqlserver/stop.sh' EXIT
bash stubs/sqlserver/start.sh || exit 1

passed=0 failed=0
build() { local out; out=$(dotnet build "$1" -nologo -v q 2>&1) || { echo "$out"; echo "BUILD FAILED: $1"; return 1; }; }
# The PowerBuilder program's console host has no tests of its own: it must build.
build stubs/pbhost/pbhost.csproj || failed=1
for proj in 002_part/tests/part.Tests.vbproj 001_computer/tests/notes/computer.Tests.vbproj 001_computer/tests/pb/PBWebApp.Tests.csproj; do
  build "$proj" || { failed=$((failed + 1)); continue; }
  runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)
  dir=$(dirname "$proj")/bin/Debug/net48
  name=$(basename "$proj" | sed -E 's/\.(vb|cs)proj$//')
  xml=$(mktemp)
  (cd "$dir" && timeout 1800 mono "$runner/xunit.console.exe" "$name.dll" -parallel none -noshadow -xml "$xml")
  counts=$(grep -o '<assembly [^>]*>' "$xml" | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 \2/' | head -1)
  rm -f "$xml"
  if [ -z "$counts" ]; then echo "NO RESULTS: $proj"; failed=$((failed + 1)); continue; fi
  passed=$((passed + ${counts% *})); failed=$((failed + ${counts#* }))
done
echo "$passed passed, $failed failed"
[ "$failed" = 0 ]

#!/usr/bin/env bash
# Builds every part and its tests, then runs all the tests under Mono.
#   ./build.sh          build and test
#   ./build.sh build    build only
# Prints "N passed, N failed" summed over every test assembly; exits non-zero when a build or a test fails.
set -uo pipefail
cd "$(dirname "$0")"

projects=(*/src/*.vbproj */tests/*.vbproj)

for p in "${projects[@]}"; do
  echo "== build $p"
  # One build at a time: parts share their referenced projects' obj folders.
  flock /tmp/garviza-build.lock dotnet build "$p" -nologo -v q -clp:ErrorsOnly || { echo "BUILD FAILED: $p"; exit 1; }
done
[ "${1:-}" = build ] && exit 0

export MONO_IOMAP=all
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
passed=0; failed=0
for p in "${projects[@]}"; do
  case "$p" in */tests/*) ;; *) continue ;; esac
  dll=$(dirname "$p")/bin/Debug/net48/$(basename "$p" .vbproj).dll
  out=$(timeout 900 xvfb-run -a mono "$runner" "$dll" -noshadow 2>&1); echo "$out"
  line=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" | tail -1)
  if [ -z "$line" ]; then failed=$((failed + 1)); continue; fi
  total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  errors=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fails=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skipped=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - fails - skipped)); failed=$((failed + fails + errors))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

#!/usr/bin/env bash
# Builds every part (NorlaLor.sln) and runs every test project under Mono with the xunit console
# runner; ends with the line "N passed, N failed". Windows Forms tests need a display:
# run it as `xvfb-run -a bash run-tests.sh` where there is none.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build NorlaLor.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# Mono keeps HKEY_CURRENT_USER under $HOME/.mono/registry: the tests get a home of their own.
test_home=$(mktemp -d)
passed=0; failed=0
for dll in tests/*/bin/Debug/*.Tests.dll; do
  # The runner sits beside the tests, so that the game finds its data beside the entry program.
  cp -n "$(dirname "$runner")"/* "$(dirname "$dll")"/
  out=$(cd "$(dirname "$dll")" && HOME="$test_home" mono ./xunit.console.exe "$(basename "$dll")" -parallel none -noshadow 2>&1)
  echo "$out"
  summary=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" | tail -1)
  if [ -z "$summary" ]; then failed=$((failed + 1)); continue; fi
  total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fails=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - fails - skipped)); failed=$((failed + fails + errors))
done
rm -rf "$test_home"
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

#!/usr/bin/env bash
# Builds every part (NorlaLor.sln) and runs every test project under Mono with the xunit console
# runner; ends with the line "N passed, N failed". Windows Forms tests need a display:
# run it as `xvfb-run -a bash run-tests.sh` where there is none.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build NorlaLor.sln -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
passed=0; failed=0
# run DLL [xunit options]: one runner process with a home of its own (Mono keeps HKEY_CURRENT_USER
# under $HOME/.mono/registry); the runner sits beside the tests, so that the game finds its data
# beside the entry program.
run() {
  local dll=$1; shift
  local test_home; test_home=$(mktemp -d)
  cp -n "$(dirname "$runner")"/* "$(dirname "$dll")"/
  out=$(cd "$(dirname "$dll")" && HOME="$test_home" timeout 900 mono ./xunit.console.exe "$(basename "$dll")" -parallel none -noshadow -noappdomain "$@" 2>&1 | grep -v "gdip_bitmap_ensure_surface\|^$")
  rm -rf "$test_home"
  echo "$out"
  summary=$(echo "$out" | grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" | tail -1)
  if [ -z "$summary" ]; then failed=$((failed + 1)); return; fi
  total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
  errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  fails=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
  skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + total - fails - skipped)); failed=$((failed + fails + errors))
}
run tests/Parts.Tests/bin/Debug/Parts.Tests.dll
# The game's tests share one running game per process: each test class gets a game of its own.
for class in $(sed -n -E 's/^Public Class ([A-Za-z_]+Tests)$/\1/p' tests/Game.Tests/*.vb); do
  run tests/Game.Tests/bin/Debug/Game.Tests.dll -class "Game.Tests.$class"
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

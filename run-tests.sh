#!/usr/bin/env bash
# Builds every part (Backend.slnx) and runs each test project under Mono, inside Xvfb for the forms.
set -uo pipefail
cd "$(dirname "$0")"
# One X server (Xvfb) for the whole run where there is no display.
[ -n "${DISPLAY:-}" ] || exec xvfb-run -a bash "$0" "$@"
dotnet build Backend.slnx -nologo -v q -clp:ErrorsOnly || exit 1
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
passed=0; failed=0; skipped=0; status=0
for proj in $(dotnet sln Backend.slnx list | grep -E '\.Tests\.vbproj$'); do
  dll="$(dirname "$proj")/bin/Debug/$(basename "$proj" .vbproj).dll"
  # A project still running after 600 s prints Mono's thread dump (SIGQUIT) and runs once more.
  for try in 1 2; do
    out=$(MONO_IOMAP=all timeout -s QUIT -k 30 600 mono "$runner" "$dll" -noshadow -parallel none 2>&1); rc=$?
    [ $rc -eq 124 ] || [ $rc -eq 137 ] || break
    echo "$out"; echo "$(basename "$dll"): still running after 600 s, run again"
  done
  [ $rc -eq 0 ] || status=1
  echo "$out"
  sum=$(echo "$out" | grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' | tail -1)
  [ -n "$sum" ] || { status=1; continue; }
  read -r total errors fails skips <<<"$(echo "$sum" | grep -oE '[0-9]+' | tr '\n' ' ')"
  passed=$((passed + total - fails - skips)); failed=$((failed + fails + errors)); skipped=$((skipped + skips))
done
echo "$passed passed, $failed failed, $skipped skipped"
[ "$failed" -eq 0 ] && exit $status || exit 1

#!/bin/bash
# Builds everything and runs all tests under Mono (and Xvfb when there is no display),
# with a registry and home folder of their own; prints "N passed, N failed" at the end.
set -e
cd "$(dirname "$0")"
./build.sh
exec 9>/tmp/mdraf-test.lock
flock 9
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472)/xunit.console.exe
export HOME=$(mktemp -d) MONO_IOMAP=all MONO_REGISTRY_PATH=$HOME/hklm MDRAF_PIDFILE=$HOME/MDrafSpr64.pid
run=(timeout 1500 mono "$runner" out/Tests/Tests.dll -parallel none -noshadow "$@")
[ -z "$DISPLAY" ] && run=(xvfb-run -a -s "-noreset -screen 0 1280x1024x24" "${run[@]}")
set +e
"${run[@]}" | tee "$HOME/test.log"
rc=${PIPESTATUS[0]}
summary=$(grep -E 'Total: [0-9]+' "$HOME/test.log" | tail -1)
[ -z "$summary" ] && { echo "0 passed, 1 failed"; exit 1; }
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary"); failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary"); skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$summary")
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
exit $rc

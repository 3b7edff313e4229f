#!/usr/bin/env bash
# Builds everything (tests/Tests.vbproj references both parts) and runs all tests under Mono and Xvfb.
# Ends with one line: "N passed, N failed" (", N skipped" when some are skipped).
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/fonts.conf"
log=$(mktemp)
if [ -x db/dbctl.sh ]; then db/dbctl.sh start >/dev/null || { echo "0 passed, 1 failed"; exit 1; }; fi
if ! dotnet build tests/Tests.vbproj -nologo -v:q -clp:ErrorsOnly; then echo "0 passed, 1 failed"; exit 1; fi
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# libgdiplus now and then aborts the whole runner (double free in fontconfig when the finalizer thread deletes a font):
# when the run ends without its summary, it is run once more.
for attempt in 1 2; do
  xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/LabelPrintClient.Tests.dll -noshadow 2>&1 | tee "$log"
  line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" "$log" | tail -1)
  [ -n "$line" ] && break
  echo "test runner ended without a summary (attempt $attempt)"
done
rm -f "$log"
if [ -z "$line" ]; then echo "0 passed, 1 failed"; exit 1; fi
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line"); errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line"); skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
passed=$((total - failed - skipped)); failed=$((failed + errors))
if [ "$skipped" -gt 0 ]; then echo "$passed passed, $failed failed, $skipped skipped"; else echo "$passed passed, $failed failed"; fi
[ "$failed" -eq 0 ]

#!/usr/bin/env bash
# Builds everything, then runs all tests under Mono and Xvfb; ends with "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
bash build.sh || { echo "0 passed, 1 failed"; exit 1; }
# MariaDB with the schema and the sample company, for the tests of the MySQL mode
sh 007_SPICS/db/setup-mariadb.sh >/dev/null || { echo "0 passed, 1 failed"; exit 1; }
# the printer stand-in (a CUPS queue printing to a file) that dlgReportViewer asks for
bash stubs/Printer/start-printer.sh >/dev/null || { echo "0 passed, 1 failed"; exit 1; }
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!; export DISPLAY=:97; sleep 1
fi
export MONO_IOMAP=all
# The runner is copied beside the tests: the code under test writes next to Application.StartupPath.
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48)
passed=0; failed=0; status=0
for dll in tests/CS/bin/Release/SPICS.Tests.CS.dll tests/VB/bin/Release/SPICS.Tests.VB.dll; do
  [ -f "$dll" ] || continue
  out=$(mktemp)
  cp "$runner"/xunit.* "$(dirname "$dll")/"
  (cd "$(dirname "$dll")" && timeout 1800 mono xunit.console.exe "$(basename "$dll")" -noshadow -noappdomain -parallel none) 2>&1 | tee "$out"
  [ "${PIPESTATUS[0]}" -eq 0 ] || status=1
  line=$(grep -E "^ *=== TEST EXECUTION SUMMARY|Total: [0-9]+" "$out" | grep -oE "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" | tail -1)
  if [ -n "$line" ]; then
    read -r t e f s <<<"$(echo "$line" | grep -oE "[0-9]+" | tr '\n' ' ')"
    passed=$((passed + t - f - s)); failed=$((failed + f + e))
  else
    failed=$((failed + 1)); status=1
  fi
  rm -f "$out"
done
[ -n "${xvfb:-}" ] && kill "$xvfb" 2>/dev/null
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && exit $status || exit 1

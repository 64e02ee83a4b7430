#!/usr/bin/env bash
# Builds the whole solution (the program, DraleDex, its example, the stand-ins in stubs/ and the tests)
# and runs the tests with xunit's console runner under mono, inside a virtual X display.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build FileScanner.slnx -nologo -v:q
runner="$(dotnet nuget locals global-packages --list | sed 's/^[^:]*: *//')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log="$(mktemp)"
status=0
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/Tests.dll -noshadow | tee "$log" || status=$?
total=$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$log" | tail -n 1)
rm -f "$log"
read -r all errors failed skipped <<<"${total:-0 1 0 0}"
echo "$((all - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit "$status"

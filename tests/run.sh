#!/usr/bin/env bash
# Builds everything and runs the tests under Mono and Xvfb, in a home of their own (Mono keeps
# GetSetting's registry there), with a time limit so that a dialog left open fails the run.
set -euo pipefail
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/tests/AM.Tests.vbproj" -nologo -v q
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48" -name xunit.console.exe | head -1)
export HOME=$(mktemp -d) MONO_IOMAP=all
set +e
timeout 900 xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" "$top/tests/bin/Debug/net48/AM.Tests.dll" -noshadow -parallel none | tee "$HOME/out.txt"
status=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$HOME/out.txt" | while read total errors failed skipped; do
  echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"
done
exit "$status"

#!/usr/bin/env bash
# Builds every part and runs the tests under Mono with xunit's console runner, on a virtual X
# display (xvfb-run), with the stand-ins of stubs/ in place.
set -euo pipefail
cd "$(dirname "$0")"
if [ "${1:-}" != "--run" ]; then
  dotnet build LoadVUE-MFG.sln -nologo -v q -clp:ErrorsOnly
  stubs/native/build.sh LoadVUE/bin/Debug/net48 tests/LoadVUE.Tests/bin/Debug/net48 tests/LvMfgUserControls.Tests/bin/Debug/net48
  exec xvfb-run -a -s "-screen 0 1400x900x24" "$0" --run
fi
# Mono's forms are activated only by a window manager.
openbox >/dev/null 2>&1 &
wm=$!
trap 'kill $wm 2>/dev/null' EXIT
export LD_PRELOAD="$PWD/tests/LoadVUE.Tests/bin/Debug/net48/libptyioctl.so" MONO_IOMAP=all
export FONTCONFIG_FILE="$PWD/stubs/fonts/fonts.conf"
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
status=0; total=0; failed=0; skipped=0
count() { echo "$line" | sed -E "s/.*$1: ([0-9]+).*/\1/"; }  # a figure of the runner's summary line
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  # No shadow copies: the native stand-ins lie beside the test DLLs.
  out=$(mono "$runner" "$dll" -noshadow 2>&1) || status=1
  echo "$out"
  line=$(echo "$out" | grep -E 'Total: [0-9]+' | tail -1)
  [ -n "$line" ] || { status=1; continue; }
  total=$((total + $(count Total)))
  failed=$((failed + $(count Errors) + $(count Failed)))
  skipped=$((skipped + $(count Skipped)))
done
echo "$((total - failed - skipped)) passed, $failed failed, $skipped skipped"
exit $status

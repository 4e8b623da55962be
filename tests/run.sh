#!/bin/bash
# Runs the tests under Mono with xunit's console runner, copied beside the programs in bin/ (the GUI
# looks for its files beside the running exe), with stubs/ first on PATH, a data folder of its own,
# and prints "N passed, N failed". The GUI tests need an X display ($DISPLAY).
here=$(cd "$(dirname "$0")/.." && pwd)
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48"
cp -n "$runner"/* "$here/bin/" || exit 1
export PATH="$here/stubs:$PATH" MONO_IOMAP=all XDG_CONFIG_HOME=$(mktemp -d) NAGSTER_OPEN_LOG=$(mktemp)
mkdir -p "$XDG_CONFIG_HOME/Nagster" && cp "$here/bin/NagsterEmailConfig.xml" "$here/bin/NagsterNotificationSamples.XML" "$XDG_CONFIG_HOME/Nagster/"
out=$(mktemp)
mono "$here/bin/xunit.console.exe" "$here/bin/NagsterTests.dll" -noshadow -parallel none "$@" 2>&1 | tee "$out"
totals=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out" | tail -n 1)
[ -n "$totals" ] || { echo "0 passed, 1 failed (the runner did not finish)"; exit 1; }
read -r total errors failed skipped <<<"$(echo "$totals" | tr -dc '0-9 ' | tr -s ' ')"
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ "$((errors + failed))" -eq 0 ]

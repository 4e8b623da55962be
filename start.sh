#!/bin/sh
# Starts Nagster.exe with the given arguments, or with "gui" first NagsterGUI.exe, under Mono:
# MONO_IOMAP=all for the code's backslash paths, the stand-ins of stubs/ first on PATH, and the
# data folder prepared with the samples, as an installer would.
here=$(cd "$(dirname "$0")" && pwd)
data="${XDG_CONFIG_HOME:-$HOME/.config}/Nagster"
mkdir -p "$data"
for f in NagsterNotificationSamples.XML NagsterEmailConfig.xml; do
  [ -e "$data/$f" ] || cp "$here/bin/$f" "$data/$f"
done
export PATH="$here/stubs:$PATH" MONO_IOMAP=all
if [ "$1" = gui ]; then shift; exec mono "$here/bin/NagsterGUI.exe" "$@"; fi
exec mono "$here/bin/Nagster.exe" "$@"

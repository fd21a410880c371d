#!/usr/bin/env bash
# Builds the native stand-ins into the folders given: libptyioctl.so (for LD_PRELOAD) and libuser32.so,
# with the LvMfgUserControls.dll.config that points calibrateUserControl's user32 call at it.
set -euo pipefail
here=$(dirname "$0")
for dir in "$@"; do
  mkdir -p "$dir"
  gcc -shared -fPIC -O2 -o "$dir/libptyioctl.so" "$here/ptyioctl.c" -ldl
  gcc -shared -fPIC -O2 -o "$dir/libuser32.so" "$here/user32.c"
  cp "$here/LvMfgUserControls.dll.config" "$dir/"
done

#!/usr/bin/env bash
# Starts LoadVUE-MFG under Mono with the sensor stand-in on a pseudo-terminal.
#   ./start.sh [--firmware v9E] [--load FILE] [--port /dev/ttyUSB0] [--comm FCM] [program switches...]
# --firmware names one of LoadVUE's firmware settings (v7H v9APWL v8D v9C v9E vCSD1 vProdU),
# DQ4000, or production (a firmware line with no known id). The load on the sensor, in lb, is the
# number in the load file. Under xvfb-run it runs the same: xvfb-run -a ./start.sh (on a bare X
# server with no window manager, which Mono's forms need to be activated, it starts openbox).
set -euo pipefail
cd "$(dirname "$0")"
firmware=v9E; load="${TMPDIR:-/tmp}/loadvue-applied-load.txt"; port=/dev/ttyUSB0; comm=()
while [ $# -gt 0 ]; do
  case "$1" in
    --firmware) firmware=$2; shift 2 ;;
    --load) load=$2; shift 2 ;;
    --port) port=$2; shift 2 ;;
    --comm) comm=(--comm "$2"); shift 2 ;;
    *) break ;;
  esac
done
dotnet build LoadVUE/LoadVUE.vbproj -nologo -v q -clp:ErrorsOnly >/dev/null
dotnet build stubs/SensorStandIn/SensorStandIn.vbproj -nologo -v q -clp:ErrorsOnly >/dev/null
out=LoadVUE/bin/Debug/net48
stubs/native/build.sh "$out"
case "$firmware" in
  production) line="iLoad" ;;
  DQ4000) line="DQ4000" ;;
  *) id=$(grep -A1 "name=\"${firmware}_id\"" "$out/LoadVUE.exe.config" | sed -n 's:.*<value>\([^;<]*\).*:\1:p')
     [ -n "$id" ] || { echo "unknown firmware $firmware" >&2; exit 2; }
     line="iLoad $id" ;;
esac
[ -f "$load" ] || echo 0 > "$load"
mono stubs/SensorStandIn/bin/Debug/net48/SensorStandIn.exe --port "$port" --firmware "$line" --load "$load" "${comm[@]}" &
sensor=$!
wm=
trap 'kill $sensor $wm 2>/dev/null; rm -f "$port"' EXIT
for _ in $(seq 50); do [ -e "$port" ] && break; sleep 0.2; done
if ! xprop -root _NET_SUPPORTING_WM_CHECK 2>/dev/null | grep -q "window id"; then
  openbox >/dev/null 2>&1 &
  wm=$!
fi
echo "Sensor stand-in on $port, firmware line \"$line\"; applied load: $load"
FONTCONFIG_FILE="$PWD/stubs/fonts/fonts.conf" LD_PRELOAD="$PWD/$out/libptyioctl.so" MONO_IOMAP=all mono "$out/LoadVUE.exe" /UseEnum "$@"

#!/usr/bin/env bash
# Starts one program of the suite with the device stand-ins it needs (run build.sh first):
#   bash stubs/devices/start.sh 001|002|003|005|007
# It uses the sample configuration pos-config.xml and the lines under stubs/devices/dev/.
# Without a display, the window opens in an X server of its own (Xvfb :99).
set -u
devices=$(cd "$(dirname "$0")" && pwd)
root=$(dirname "$(dirname "$devices")")
dev=$devices/dev
mkdir -p "$dev"
export POS_CONFIG=$devices/pos-config.xml LD_PRELOAD=$devices/ptyshim.so
trap 'kill $(jobs -p) 2>/dev/null' EXIT
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :99 -screen 0 1024x768x24 &
    export DISPLAY=:99
fi
program() { echo "$root/$1/src/bin/Debug/net48/$2.exe"; }
# The scale stand-in on a line; its load is in dev/load: pounds (e.g. 1.25), or the word motion.
scale() {
    [ -f "$dev/load" ] || echo 0 > "$dev/load"
    socat pty,raw,echo=0,link="$1" EXEC:"mono $devices/Scale/bin/Debug/net48/ScaleStandIn.exe $dev/load" &
    echo "Scale load: $dev/load"
    sleep 1
}
case "${1:-}" in
    001) mono "$(program 001_EX43POSDEVICES EX43POSDEVICES)" ;;
    002) scale "$dev/scale"
         mono "$(program 002_ScaleSOTest ScaleSOTest)" ;;
    003) mono "$(program 003_EX31BarCode EX31BarCode)" &
         echo "Type a label and Enter for each scan; Ctrl-D unplugs the scanner and ends."
         socat -u - pty,raw,echo=0,link="$dev/scanner" ;;
    005) scale "$dev/COM1"
         cd "$dev" && mono "$(program 005_ScaleTest ScaleTest)" ;;
    007) socat -u pty,raw,echo=0,link="$dev/drawer" - | od -An -tx1 -w5 &
         sleep 1
         mono "$root/007_WASPCashDrawerSOCS/example/bin/Debug/net48/CashDrawerExample.exe"
         echo "Bytes the drawer got:"
         sleep 1 ;;
    *) echo "usage: $0 001|002|003|005|007" >&2; exit 2 ;;
esac

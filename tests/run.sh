#!/usr/bin/env bash
# Builds everything, then runs every test assembly under Mono with xunit's console runner, in an
# X server of its own (xvfb-run) and with the serial-port shim preloaded. Socat lines and the scale
# stand-in are started by the tests themselves. Ends with one line: N passed, N failed.
set -u
cd "$(dirname "$0")/.."
bash build.sh || exit 1
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
mkdir -p tests/results
rm -f tests/results/*.xml
xvfb-run -a -s "-screen 0 1024x768x24" env LD_PRELOAD="$PWD/stubs/devices/ptyshim.so" \
    mono "$runner" tests/*/bin/Debug/net48/*.Tests.dll -noshadow -parallel none -xml tests/results/results.xml
count() { grep -o '<assembly [^>]*' tests/results/results.xml 2>/dev/null | grep -o " $1=\"[0-9]*\"" | grep -o '[0-9]*' | awk '{s+=$1} END {print s+0}'; }
passed=$(count passed)
failed=$(( $(count failed) + $(count errors) ))
[ -f tests/results/results.xml ] || failed=$((failed + 1))
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

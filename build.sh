#!/usr/bin/env bash
# Builds every project of the solution, and the serial-port shim of the device stand-ins.
set -e
cd "$(dirname "$0")"
dotnet build POSSuite.sln -nologo -v:q
gcc -shared -fPIC -O2 -o stubs/devices/ptyshim.so stubs/devices/ptyshim.c -ldl

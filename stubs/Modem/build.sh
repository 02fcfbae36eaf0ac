#!/bin/sh
# Builds ioctl_preload.so (gcc), the library preloaded into Mono with the fake modem, into the folder
# given as first argument, else stubs/Modem/bin.
set -e
here=$(cd "$(dirname "$0")" && pwd)
out=${1:-$here/bin}
mkdir -p "$out"
gcc -shared -fPIC -O2 -Wall -o "$out/ioctl_preload.so" "$here/ioctl_preload.c" -ldl

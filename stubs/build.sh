#!/usr/bin/env bash
# Builds the Windows stand-in into build/stubs/lib<dll>.so, one library per Windows DLL name.
set -eu
cd "$(dirname "$0")/.."
mkdir -p build/stubs
for dll in user32 kernel32 advapi32 winmm; do
  gcc -shared -fPIC -O2 -o build/stubs/lib$dll.so stubs/windows.c
done

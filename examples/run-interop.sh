#!/usr/bin/env bash
# Runs the Ralletor.Runtime.InteropServices example against the Windows stand-in's mixer.
set -eu
cd "$(dirname "$0")/.."
bash stubs/build.sh
dotnet build examples/InteropExample/InteropExample.vbproj -nologo -v q
LD_LIBRARY_PATH=$PWD/build/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH} mono examples/InteropExample/bin/Debug/net48/InteropExample.exe

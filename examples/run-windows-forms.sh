#!/usr/bin/env bash
# Runs the Ralletor.Windows.Forms example: a local version server (python3 -m http.server) serves
# server/version.xml and, as the "new version" it names, a copy of the example itself.
set -eu
cd "$(dirname "$0")/.."
bash stubs/build.sh
dotnet build examples/WindowsFormsExample/WindowsFormsExample.vbproj -nologo -v q
bin=$PWD/examples/WindowsFormsExample/bin/Debug/net48
mkdir -p build/server
cp examples/server/version.xml "$bin/WindowsFormsExample.exe" build/server/
export LD_LIBRARY_PATH=$PWD/build/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
# The downloaded new version starts from the temp folder and finds its libraries here.
export MONO_PATH=$bin
python3 -m http.server --bind 127.0.0.1 --directory build/server 8000 &
trap 'kill $!' EXIT
sleep 1
if [ -n "${DISPLAY:-}" ]; then run=; else run="xvfb-run -a"; fi
$run mono "$bin/WindowsFormsExample.exe" http://127.0.0.1:8000/version.xml

#!/usr/bin/env bash
# Starts the program with the Windows stand-in and a local SMTP server (Debian's python3-aiosmtpd)
# that prints each mail it receives; app.config points the program at 127.0.0.1:8025.
set -eu
cd "$(dirname "$0")"
bash stubs/build.sh
dotnet build RalletorMailRemocon/src/RalletorMailRemocon.vbproj -nologo -v q
export LD_LIBRARY_PATH=$PWD/build/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:8025 &
trap 'kill $!' EXIT
cd RalletorMailRemocon/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then mono RalletorMailRemocon.exe; else xvfb-run -a mono RalletorMailRemocon.exe; fi

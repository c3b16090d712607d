#!/usr/bin/env bash
# Builds every part, the examples and the Windows stand-in, then runs all tests under Xvfb.
set -uo pipefail
cd "$(dirname "$0")"
bash stubs/build.sh || exit 1
for project in Tests/RalletorTests.vbproj examples/*/*.vbproj; do
  dotnet build "$project" -nologo -v q || exit 1
done
export LD_LIBRARY_PATH=$PWD/build/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" Tests/bin/Debug/net48/RalletorTests.dll -noshadow -parallel none | tee build/test.log
status=${PIPESTATUS[0]}
# The runner's own counts, as one closing line.
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' build/test.log | tail -1 |
  awk -F'[:,] *' '{ print $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed" }'
exit $status

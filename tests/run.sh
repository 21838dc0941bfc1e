#!/usr/bin/env bash
# Builds src/, stubs/ and tests/, then runs the tests under Mono and Xvfb from the test output
# folder, so that Application.StartupPath holds the program's own data files.
set -euo pipefail
cd "$(dirname "$0")/.."
out="${OUT:-$PWD/out/tests}"
flock /tmp/kpi-build.lock dotnet build tests/KPIScorecard.Tests.vbproj -c Release -o "$out" -nologo -v q
cp -r "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/." "$out/"
cd "$out"
rc=0
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe KPIScorecard.Tests.dll -parallel none "$@" | tee test.log || rc=$?
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' test.log |
  awk -F'[:,] *' '{print $2-$4-$6-$8 " passed, " $4+$6 " failed, " $8 " skipped"}'
exit $rc

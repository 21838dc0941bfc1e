#!/usr/bin/env bash
# Builds src/, stubs/ and tests/, then runs the tests under Mono and Xvfb from the test output
# folder, so that Application.StartupPath holds the program's own data files.
set -euo pipefail
cd "$(dirname "$0")/.."
out="${OUT:-$PWD/out/tests}"
flock /tmp/kpi-build.lock dotnet build tests/KPIScorecard.Tests.vbproj -c Release -o "$out" -nologo -v q
cp -r "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/." "$out/"
cd "$out"
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe KPIScorecard.Tests.dll -parallel none "$@"

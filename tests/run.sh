#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono in a virtual X display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/ICQA.Tests.vbproj -nologo
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
timeout 900 xvfb-run -a mono "${packages%/}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/bin/Debug/net48/ICQA.Tests.dll -parallel none

#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/, the example and the tests, then runs the tests
# under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build OscopeRADARAnalyzer.slnx -c Release -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
export MONO_IOMAP=all
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/OscopeRADARAnalyzer.Tests/bin/Release/net48/OscopeRADARAnalyzer.Tests.dll -parallel none "$@"

#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/, the example and the tests, then runs the tests
# under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build OscopeRADARAnalyzer.slnx -c Release -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
results=$(mktemp)
export MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1920x1200x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/OscopeRADARAnalyzer.Tests/bin/Release/net48/OscopeRADARAnalyzer.Tests.dll \
  -parallel none -appdomains denied -xml "$results" "$@"
grep -o '<assembly [^>]*' "$results" | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 passed, \2 failed/'

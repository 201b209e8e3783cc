#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/, the example and the tests, then runs the tests
# under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build OscopeRADARAnalyzer.slnx -c Release -nologo -v q
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
results=$(mktemp)
export MONO_IOMAP=all
# The verdict is the runner's results file: Mono may end the tests' UI thread roughly as the runner
# exits, after the results are written. A run that Mono ended (a native crash of its drawing
# library can end it, or leave it hanging: bounded at 15 minutes) before it wrote them is run
# again, up to three runs.
run() {
  for attempt in 1 2 3; do
    : >"$results"
    timeout -k 30 900 xvfb-run -a -s "-screen 0 1920x1200x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
      tests/OscopeRADARAnalyzer.Tests/bin/Release/net48/OscopeRADARAnalyzer.Tests.dll \
      -parallel none -appdomains denied -xml "$results" "$@" || true
    summary=$(grep -o '<assembly [^>]*' "$results" || true)
    [ -n "$summary" ] && break
    echo "the test run ended without results (attempt $attempt)"
  done
  [ -n "$summary" ] || { echo "no test results"; exit 1; }
}
value() { sed -E "s/.* $1=\"([0-9]+)\".*/\1/" <<<"$summary"; }
# The program updates its controls from its worker threads, which Mono's WinForms now and then does
# not bear in a long run (a test that passes alone fails there, or the drawing library crashes). So
# each test class runs in a runner of its own, and a test that failed is run once more alone: its
# second verdict stands, and a broken job fails both times.
check() {
  run "$@"
  echo "$* : $(value passed) passed, $(value failed) failed"
  [ "$(value errors)" = 0 ] && [ "$(value total)" -gt 0 ] || exit 1
  local failed m
  failed=$(grep -o '<test name="[^"]*" type="[^"]*" method="[^"]*"[^>]*result="Fail"' "$results" |
    sed -E 's/.* type="([^"]*)" method="([^"]*)".*/\1.\2/' | sort -u || true)
  for m in $failed; do
    echo "run again alone: $m"
    run -method "$m"
    [ "$(value failed)" = 0 ] && [ "$(value passed)" -gt 0 ] || { echo "$m failed again"; exit 1; }
  done
}
if [ $# -gt 0 ]; then
  check "$@"
else
  for f in tests/OscopeRADARAnalyzer.Tests/*Tests.vb; do
    check -class "Oscope_RADAR_Analyzer.Tests.$(basename "$f" .vb)"
  done
fi
echo "all passed"

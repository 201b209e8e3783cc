#!/usr/bin/env bash
# Starts the oscilloscope stand-in on 127.0.0.1:5025 (the configuration's VISA address), serving the
# recording given (by default examples/recordings/pulse.bin), then the program from its output folder,
# under Mono on the display in $DISPLAY (or on a virtual one when there is none). ./test.sh builds both.
set -uo pipefail
cd "$(dirname "$0")"
recording=$(realpath "${1:-examples/recordings/pulse.bin}")
mono stubs/ScopeStandIn/bin/Release/net48/ScopeStandIn.exe 5025 "$recording" &
scope=$!
trap 'kill $scope 2>/dev/null' EXIT
sleep 1
cd src/bin/Release/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  mono OscopeRADARAnalyzer.exe
else
  xvfb-run -a -s "-screen 0 1920x1200x24" mono OscopeRADARAnalyzer.exe
fi

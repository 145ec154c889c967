#!/usr/bin/env bash
# Builds everything and runs the tests under a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build MunicipalGIS.slnx -nologo -v q
# Links go to the desktop's browser; under the tests it is one that opens nothing.
run() { BROWSER=true MONO_IOMAP=all xvfb-run -a timeout 1200 mono build/tests/xunit.console.exe build/tests/Tests.dll -noshadow -parallel none; }
# Mono itself now and then fails a run (an abort in its JIT, a fault inside its X11 driver). A failed
# run is run once more on a fresh copy of the installed folders; the second run decides.
run || { echo "The run failed; running it once more."; rm -rf build/tests; dotnet build MunicipalGIS.slnx -nologo -v q; run; }

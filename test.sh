#!/usr/bin/env bash
# Builds everything and runs the tests under a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build MunicipalGIS.slnx -nologo -v q
# Links go to the desktop's browser; under the tests it is one that opens nothing.
BROWSER=true MONO_IOMAP=all xvfb-run -a mono build/tests/xunit.console.exe build/tests/Tests.dll -noshadow -parallel none

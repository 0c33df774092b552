#!/usr/bin/env bash
# Builds every project (CytaLio.slnx) and runs the tests under mono with an X display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build CytaLio.slnx
cd tests
MONO_IOMAP=all xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe" bin/Debug/net48/Tests.dll -noshadow

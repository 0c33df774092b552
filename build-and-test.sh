#!/usr/bin/env bash
# Builds every project (CytaLio.slnx) and runs the tests under mono with an X display and a window
# manager (openbox), as on a desktop: which form is active, and so how forms close, depends on it.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build CytaLio.slnx
cd tests
MONO_IOMAP=all xvfb-run -a sh -c 'openbox >/dev/null 2>&1 & sleep 1; exec mono "$0" "$@"' \
  "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe" bin/Debug/net48/Tests.dll -noshadow

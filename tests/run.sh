#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono with a virtual display.
# Installs Mono, Xvfb and poppler-utils first when they are missing (Debian).
set -euo pipefail
cd "$(dirname "$0")/.."
SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || ! command -v pdftoppm >/dev/null; then
  $SUDO apt-get update -qq
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -qq mono-complete xvfb xauth poppler-utils fonts-liberation >/dev/null
fi
dotnet build tests/BlackBoxCore.Tests.vbproj -nologo -v:q
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$RUNNER" tests/bin/Debug/net48/BlackBoxCore.Tests.dll -parallel none "$@"

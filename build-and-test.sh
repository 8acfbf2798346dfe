#!/bin/bash
# Builds every project of the solution and runs all tests (xunit console runner under Mono and Xvfb).
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build CAPRA.slnx -c Debug -nologo -v q
RUNNER=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
DLLS=$(ls tests/*/bin/Debug/*.Tests.dll)
xvfb-run -a mono "$RUNNER" $DLLS -parallel none -noshadow

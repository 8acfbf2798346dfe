#!/bin/bash
# Builds every project of the solution and runs all tests (xunit console runner under Mono and Xvfb).
# The program's tests (CAPRACALRIDOR.Tests) share the main window's static state, so each of their
# classes runs in a process of its own.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build CAPRA.slnx -c Debug -nologo -v q
RUNNER=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
PROGRAMA=tests/CAPRACALRIDOR.Tests/bin/Debug/CAPRACALRIDOR.Tests.dll
DLLS=$(ls tests/*/bin/Debug/*.Tests.dll | grep -v CAPRACALRIDOR.Tests.dll)
# The tests read and write the program's settings (~/.mono/registry): they start from none.
export HOME=$(mktemp -d)
xvfb-run -a mono "$RUNNER" $DLLS -parallel none -noshadow
for CLASE in $(sed -n 's/^Public Class \([A-Za-z0-9]*Tests\)\r\?$/\1/p' tests/CAPRACALRIDOR.Tests/*.vb); do
  xvfb-run -a mono "$RUNNER" "$PROGRAMA" -class "CAPRACALRIDOR.Tests.$CLASE" -parallel none -noshadow
done

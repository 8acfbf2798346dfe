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
# Mono 6.8 now and then aborts in native drawing code (libgdiplus/cairo); a run that ends by a signal,
# not by a failed test, is run once more.
correr() {
  local R=0
  xvfb-run -a mono "$RUNNER" "$@" -parallel none -noshadow || R=$?
  if [ $R -ge 128 ]; then
    echo "runner ended by signal ($R): running again"
    R=0; xvfb-run -a mono "$RUNNER" "$@" -parallel none -noshadow || R=$?
  fi
  return $R
}
correr $DLLS
for CLASE in $(sed -n 's/^Public Class \([A-Za-z0-9]*Tests\)\r\?$/\1/p' tests/CAPRACALRIDOR.Tests/*.vb); do
  correr "$PROGRAMA" -class "CAPRACALRIDOR.Tests.$CLASE"
done

#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono and Xvfb. Each test in which
# the program ends (trait Ends=program) runs in a process of its own, after the others.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/tests.vbproj -v q -nologo -clp:NoSummary\;ErrorsOnly
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
xunit() {
  MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Debug/net48/tests.dll -noappdomain "$@"
}
xunit -notrait Ends=program
for test in StartTests.Agreement_Declined_EndsWithoutTheMarkerFile ProjectHistoryTests.Exit_KeepsTheColumnWidthsAndTheSettingsRowForTheNextStart; do
  xunit -method "custom_dorvito.Tests.$test"
done

#!/bin/sh
# Builds the program and its tests, then runs every test under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build tests -c Release -nologo -v q
packages="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')"
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Release/net48/ugomemoViewer.Tests.dll

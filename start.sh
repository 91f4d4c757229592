#!/bin/sh
# Builds the program and starts it on the current display.
set -e
cd "$(dirname "$0")"
dotnet build src -c Release -nologo -v q
exec mono src/bin/Release/net48/ugomemoViewer.exe

#!/bin/sh
# Builds the program and the stand-ins in stubs/, then starts the program on the current display with
# the flipnote servers' stand-in (stubs/hatena over stubs/hatena/site, on 127.0.0.1:$HATENA_PORT) as
# its HTTP proxy and the browser engine's stand-in (stubs/mono-webkit). The server stops with it.
set -e
cd "$(dirname "$0")"
for project in src stubs/hatena stubs/mono-webkit; do dotnet build $project -c Release -nologo -v q; done
mkdir -p "$HOME/Desktop"
port=${HATENA_PORT:-8765}
mono stubs/hatena/bin/Release/net48/hatena.exe "$port" stubs/hatena/site &
server=$!
trap 'kill $server' EXIT
MONO_BROWSER_ENGINE=webkit MONO_PATH=stubs/mono-webkit/bin/Release/net48 http_proxy=http://127.0.0.1:$port MONO_IOMAP=all \
  mono src/bin/Release/net48/ugomemoViewer.exe

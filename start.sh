#!/usr/bin/env bash
# Builds CheckUpdates and the main program's stand-in, serves the stand-in update feed (stubs/feed) on
# 127.0.0.1:8000 and starts CheckUpdates.exe against it. Needs a display (DISPLAY; under Xvfb, for one).
set -e
cd "$(dirname "$0")"
dotnet build src/CheckUpdates.vbproj
dotnet build stubs/Consuntivazione/Consuntivazione.vbproj
out=src/bin/Debug/net48
cp stubs/Consuntivazione/bin/Debug/net48/Consuntivazione.exe "$out/"
cp stubs/Consuntivazione/bin/Debug/net48/Consuntivazione.exe stubs/feed/
python3 -m http.server 8000 --bind 127.0.0.1 --directory stubs/feed > /dev/null 2>&1 &
trap "kill $!" EXIT
sleep 1
CHECKUPDATES_XMLURL=http://127.0.0.1:8000/versione.xml MONO_IOMAP=all mono "$out/CheckUpdates.exe"

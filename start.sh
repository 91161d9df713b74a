#!/bin/sh
# Builds and starts Planche RAD under Mono with the stand-ins from stubs/. Without a display it
# starts Xvfb on :99 with a window manager: look at it with `DISPLAY=:99 import -window root x.png`.
set -e
cd "$(dirname "$0")"
sh stubs/prepare.sh
dotnet build src
if [ -z "$DISPLAY" ]; then
    export DISPLAY=:99
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    sleep 1
    openbox >/dev/null 2>&1 &
fi
LANG=fr_FR.UTF-8 LD_LIBRARY_PATH="$PWD/stubs/lib" MONO_IOMAP=all exec mono src/bin/Debug/net48/PlancheRad.exe

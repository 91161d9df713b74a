#!/bin/sh
# Builds Planche RAD and runs its tests under Mono on Xvfb (with a window manager), with the
# stand-ins from stubs/.
set -e
cd "$(dirname "$0")"
sh stubs/prepare.sh
LANG=fr_FR.UTF-8 LD_LIBRARY_PATH="$PWD/stubs/lib" MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" \
    sh -c 'openbox >/dev/null 2>&1 & sleep 1; dotnet test tests'

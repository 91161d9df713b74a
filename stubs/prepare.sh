#!/bin/sh
# Installs what Planche RAD needs from Debian's packages and readies the stand-ins of stubs/:
# libuser32.dll.so (user32.c) in stubs/lib, and the CUPS-PDF printer (printer.sh).
set -e
cd "$(dirname "$0")"
PAQUETS="mono-devel xvfb xauth openbox gcc libx11-dev cups printer-driver-cups-pdf poppler-utils"
if ! dpkg -s $PAQUETS >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $PAQUETS
fi
mkdir -p lib
gcc -shared -fPIC -o lib/libuser32.dll.so user32.c -lX11
sh printer.sh

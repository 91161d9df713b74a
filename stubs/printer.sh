#!/bin/sh
# Stand-in for a printer, which these machines lack: makes a CUPS-PDF queue (Debian's cups and
# printer-driver-cups-pdf) the default printer. Mono prints through CUPS; the printed pages land
# as PDF files in the printing user's $HOME/PDF.
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    for i in 1 2 3 4 5 6 7 8 9 10; do
        lpstat -r 2>/dev/null | grep -q "is running" && break
        sleep 1
    done
fi
lpadmin -p PDF -E -v cups-pdf:/ -m "$(lpinfo -m | grep -i cups-pdf | head -n 1 | cut -d' ' -f1)"
lpadmin -d PDF

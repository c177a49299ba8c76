#!/usr/bin/env bash
# Stand-in for the user's default printer: a CUPS PDF printer from Debian's packages (cups,
# printer-driver-cups-pdf), made the default. Each job lands as a PDF in ~/PDF.
# Run as root after the packages are installed; it starts cupsd when it is not running.
set -euo pipefail
running() { [[ "$(lpstat -r 2>&1)" == *"scheduler is running"* ]]; }
running || /usr/sbin/cupsd || true
for _ in $(seq 1 50); do
    running && break
    sleep 0.2
done
lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_noopt.ppd 2>/dev/null
lpoptions -d PDF >/dev/null

#!/bin/bash
# MT0908 printer stand-in: Debian's CUPS with the cups-pdf driver, as a queue "PDF" that writes each
# print job as a PDF file under ~/PDF; it is also the login (default) printer. Run as root; a
# second run is harmless.
set -euo pipefail

if ! command -v cupsd >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y cups printer-driver-cups-pdf
fi

pgrep -x cupsd >/dev/null || cupsd
until lpstat -r 2>/dev/null | grep -q "scheduler is running"; do sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
echo "printer-setup: queue PDF ready (output under ~/PDF)"

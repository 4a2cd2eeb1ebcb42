#!/usr/bin/env bash
# Stand-in for the printer (a device): starts CUPS with a cups-pdf queue "HealthCare_PDF" as the
# default printer, so that a page printed by the program (Frm_Print; Mono prints through libcups)
# lands as a PDF file in $PRINT_DIR (default /tmp/healthcare-print).
# Needs the Debian packages cups and printer-driver-cups-pdf. Run as root.
set -eu
out=${PRINT_DIR:-/tmp/healthcare-print}
mkdir -p "$out" && chmod 1777 "$out"
sed -i -E "s|^#?Out .*|Out $out|; s|^#?AnonDirName .*|AnonDirName $out|; s|^#?UserUMask .*|UserUMask 0000|" /etc/cups/cups-pdf.conf
running() { lpstat -r 2>/dev/null | grep -q "is running"; }
running || { cupsd; for i in $(seq 20); do running && break; sleep 0.5; done; }
lpstat -p HealthCare_PDF >/dev/null 2>&1 || lpadmin -p HealthCare_PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d HealthCare_PDF

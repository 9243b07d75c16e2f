#!/bin/sh
# Printer stand-in: this machine has no printer, so Debian's CUPS with the cups-pdf
# backend serves as one. Starts cupsd and adds a default "PDF" queue; whatever the
# program prints lands as a PDF file (root's jobs in /root/PDF, see Out in
# /etc/cups/cups-pdf.conf). Needs the packages cups and printer-driver-cups-pdf.
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF

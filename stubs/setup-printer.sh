#!/usr/bin/env bash
# Starts CUPS and makes the cups-pdf queue "PDF" the default printer, so a print lands as a PDF
# file (in ~/PDF, or the folder that /etc/cups/cups-pdf.conf names).
(pgrep -x cupsd >/dev/null || cupsd) 2>/dev/null
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null \
  || lpadmin -p PDF -E -v cups-pdf:/ -m raw 2>/dev/null || true
lpadmin -d PDF 2>/dev/null || true

#!/bin/sh
# Printers for local runs (stands in for the clinic's A4/A5/ticket printers): starts CUPS without
# systemd and makes the queue PDF (Debian printer-driver-cups-pdf) that stubs/Config.ini names.
# Every printed job lands as a PDF in /var/spool/cups-pdf/out, named job_<id>-<title>.pdf.
# Run as root; safe to run again.
set -e
OUT=/var/spool/cups-pdf/out
CONF=/etc/cups/cups-pdf.conf
mkdir -p "$OUT" && chmod 1777 "$OUT"
sed -i -e "s|^#\?Out .*|Out $OUT|" -e "s|^#\?AnonDirName .*|AnonDirName $OUT|" \
       -e "s|^#\?Label .*|Label 1|" -e "s|^#\?UserUMask .*|UserUMask 0022|" "$CONF"
mkdir -p /run/cups
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || \
  lpadmin -p PDF -v cups-pdf:/ -E -m "$(lpinfo -m | awk '/CUPS-PDF_opt/ {print $1; exit}')"
cupsenable PDF && cupsaccept PDF
lpadmin -d PDF
echo "CUPS queue PDF ready; output in $OUT"

#!/bin/bash
# Stand-in for the shop's printer: configures the installed CUPS with Debian's
# printer-driver-cups-pdf as the default queue "PDF", so each printed job becomes a PDF file.
# Installs nothing (cups, cups-client, printer-driver-cups-pdf must be there).
# Usage: setup.sh [output-folder]   (default /var/spool/cups-pdf/out); prints the folder.
set -e
OUT="${1:-/var/spool/cups-pdf/out}"
mkdir -p "$OUT"
chmod 1777 "$OUT"
CONF=/etc/cups/cups-pdf.conf
for key in Out AnonDirName; do
  sed -i "/^#\?$key /d" "$CONF"
  echo "$key $OUT" >> "$CONF"
done
sed -i '/^#\?Label /d' "$CONF"; echo "Label 1" >> "$CONF"
running() { lpstat -r 2>/dev/null | grep -q "is running"; }
if ! running; then
  mkdir -p /run/cups
  cupsd
  for i in $(seq 1 50); do running && break; sleep 0.2; done
fi
PPD=$(ls /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null || ls /usr/share/ppd/cups-pdf/*.ppd | head -1)
lpadmin -p PDF -v cups-pdf:/ -P "$PPD" -E
cupsenable PDF
cupsaccept PDF
lpadmin -d PDF
lpoptions -d PDF >/dev/null
echo "$OUT"

#!/bin/sh
# Stand-in for the order printer (a device): starts CUPS and makes two CUPS-PDF printers,
# PDF (the default, if none is set) and PDF2. Printed pages land as PDF files in $CUPS_PDF_OUT.
# Run as root after `apt-get install cups printer-driver-cups-pdf`.
set -e
export LC_ALL=C
CUPS_PDF_OUT=${CUPS_PDF_OUT:-/var/spool/cups-pdf/out}

mkdir -p "$CUPS_PDF_OUT"
sed -i -e '/^#*Out /d' -e '/^#*AnonDirName /d' /etc/cups/cups-pdf.conf
printf 'Out %s\nAnonDirName %s\n' "$CUPS_PDF_OUT" "$CUPS_PDF_OUT" >> /etc/cups/cups-pdf.conf

pgrep -x cupsd >/dev/null || cupsd
i=0
until lpstat -r 2>/dev/null | grep -q '^scheduler is running'; do
  i=$((i + 1)); [ $i -le 30 ] || { echo "cupsd did not start" >&2; exit 1; }
  sleep 1
done

for p in PDF PDF2; do
  lpstat -v "$p" >/dev/null 2>&1 ||
    lpadmin -p "$p" -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
  cupsenable "$p"; cupsaccept "$p"
done
# PDF becomes the default unless the machine already has one.
lpstat -d 2>/dev/null | grep -q 'system default destination:' || lpadmin -d PDF

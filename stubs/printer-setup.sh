#!/bin/sh
# Stand-in for a printer (not part of the project): installs Debian's cups and cups-pdf if they
# are missing, starts cupsd and makes a cups-pdf queue named PDF the default printer, so that
# shadow_2005's File > "Send Display to Printer..." and the Analyse window's print write each
# printed page as a PDF file into $PRINT_PDF_DIR (default /tmp/shadow_2005-pdf).
# Needs root. Usage: stubs/printer-setup.sh
set -e
out=${PRINT_PDF_DIR:-/tmp/shadow_2005-pdf}
if ! command -v cupsd >/dev/null || [ ! -x /usr/lib/cups/backend/cups-pdf ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups cups-pdf >/dev/null
fi
mkdir -p "$out"
chmod 1777 "$out"
# every user's pages go to the one folder, whoever prints
sed -i "s|^#\?Out .*|Out $out|; s|^#\?AnonDirName .*|AnonDirName $out|; s|^#\?UserUMask .*|UserUMask 0022|" /etc/cups/cups-pdf.conf
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  cupsd
  i=0
  until lpstat -r 2>/dev/null | grep -q "is running"; do
    i=$((i + 1)); [ $i -gt 50 ] && { echo "cupsd did not start" >&2; exit 1; }
    sleep 0.2
  done
fi
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
echo "printer PDF ready: printed pages land in $out"

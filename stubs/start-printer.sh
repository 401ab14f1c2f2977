#!/usr/bin/env bash
# Stand-in for the printer: CUPS with cups-pdf, a queue named PDF made the default printer.
# cups-pdf writes each printed job as a PDF into ~/PDF of the user who printed it.
set -eu
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  cupsd
  for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
fi
# cairo's PostScript names both subsets of the font IPAGothic; ghostscript takes them for one
# font and, at some print times, loses a page's text. Each subset gets its own name.
conf=/etc/cups/cups-pdf.conf
grep -q '^GSCall' $conf || sed -n 's|^#\(GSCall .*\)-c -f %s$|\1-c "/definefont { dup /FontName 3 index put definefont } bind def" -f %s|p' $conf >> $conf
lpstat -p PDF >/dev/null 2>&1 ||
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
echo "printer stand-in up: $(lpstat -d)"

#!/usr/bin/env bash
# Stand-in for the printer: CUPS with cups-pdf, a queue named PDF made the default printer.
# cups-pdf writes each printed job as a PDF into ~/PDF of the user who printed it.
set -eu
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  cupsd
  for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
fi
lpstat -p PDF >/dev/null 2>&1 ||
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
echo "printer stand-in up: $(lpstat -d)"

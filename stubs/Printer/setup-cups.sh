#!/usr/bin/env bash
# Stands in for the Windows printer: installs Debian's CUPS with the cups-pdf printer, starts
# cupsd and makes the printer "PDF" the default one. Mono's System.Drawing.Printing finds it
# through libcups; whatever is printed lands as a PDF file in the cups-pdf output folder
# (Debian's /etc/cups/cups-pdf.conf: ~/PDF of the printing user, e.g. /root/PDF).
# Run as root: bash stubs/Printer/setup-cups.sh        (again at any time: it only starts what is missing)
#              bash stubs/Printer/setup-cups.sh stop   (stops the cupsd it started)
set -euo pipefail
if [ "${1:-}" = stop ]; then
    [ -f /run/cups/cupsd.pid ] && kill "$(cat /run/cups/cupsd.pid)" || true
    exit 0
fi
if ! command -v cupsd >/dev/null || [ ! -x /usr/lib/cups/backend/cups-pdf ] || ! command -v pdftoppm >/dev/null; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get update -qq
    apt-get install -y -qq --no-install-recommends cups cups-client printer-driver-cups-pdf poppler-utils >/dev/null
fi
# Every job gets its own file (…-job_N.pdf) instead of overwriting the last one of that name.
grep -q '^Label' /etc/cups/cups-pdf.conf || echo 'Label 2' >> /etc/cups/cups-pdf.conf
mkdir -p /run/cups
if ! lpstat -r 2>/dev/null | grep -q "scheduler is running"; then
    cupsd
    for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 0.2; done
fi
# The cups-pdf driver's PPD gives Mono the paper sizes and sources (page setup needs them; a raw
# queue has none). Its filter line is made to take Mono's PostScript as it is: through pstops the
# pages after the first of a landscape job come out turned and cut off.
ppd="$(mktemp)"
sed 's|^\*% cupsFilter:.*|*cupsFilter: "application/postscript 0 -"|' /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd > "$ppd"
lpadmin -p PDF -v cups-pdf:/ -E -P "$ppd" 2>/dev/null
rm -f "$ppd"
lpadmin -d PDF
lpstat -d -p PDF

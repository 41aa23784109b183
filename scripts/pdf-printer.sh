#!/bin/sh
# PDF printer for ALNOZA: installs Debian's CUPS and cups-pdf, starts cupsd (no systemd needed),
# adds the cups-pdf queue "PDF" and makes it the default printer.
# Print jobs (PrintDocument, PrintGrid, the shelled .Bat stand-ins) then land as PDF files in
# ~/PDF of the user who printed (/root/PDF for root). Run as root; safe to run again; quiet.
set -e

if [ ! -x /usr/sbin/cupsd ] || [ ! -x /usr/lib/cups/backend/cups-pdf ] || ! command -v lp >/dev/null 2>&1; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get update -qq >/dev/null
    apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null 2>&1
fi

# Start the scheduler unless it runs already; wait until it answers.
if ! lpstat -r 2>/dev/null | grep -q 'is running'; then
    /usr/sbin/cupsd
    i=0
    until lpstat -r 2>/dev/null | grep -q 'is running'; do
        i=$((i + 1))
        if [ "$i" -gt 50 ]; then echo "pdf-printer.sh: cupsd did not start" >&2; exit 1; fi
        sleep 0.2
    done
fi

# The cups-pdf queue, enabled and accepting jobs, as the default printer.
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
fi
cupsenable PDF
cupsaccept PDF
lpadmin -d PDF

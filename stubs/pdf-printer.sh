#!/usr/bin/env bash
# STAND-IN for a real printer: Plotsy prints, previews and sets up pages through the system
# printer, and Mono throws "No printers are installed" when there is none. This starts CUPS (if it
# is not running) and makes a CUPS-PDF queue named PDF the default printer, so Print writes a PDF
# (cups-pdf puts it in the user's ~/PDF folder) and Print Preview and Page Setup have a printer.
# Needs Debian's cups and printer-driver-cups-pdf; run it as root.
set -e
running() { lpstat -r 2>/dev/null | grep -q "scheduler is running"; }
if ! running; then
    /usr/sbin/cupsd
    for i in $(seq 1 50); do running && break; sleep 0.2; done
fi
lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
lpstat -d

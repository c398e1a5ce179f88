#!/bin/sh
# Stand-in for a printer: starts CUPS on this machine with a cups-pdf queue named PDF as the default
# printer, so that a printed page becomes a PDF file under the printing user's ~/PDF.
# Needs Debian's cups and printer-driver-cups-pdf. Usage: stubs/printer.sh (as root)
set -e
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
until lpstat -r 2>/dev/null | grep -q "is running"; do sleep 0.2; done
lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

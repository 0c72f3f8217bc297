#!/usr/bin/env bash
# Printer stand-in: starts Debian's CUPS with a cups-pdf queue "PDF" as the default printer.
# What is printed lands as a PDF in ~/PDF of the printing user (cups-pdf's default).
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

#!/usr/bin/env bash
# Printer stand-in: starts Debian's CUPS with a cups-pdf queue "PDF" as the default printer.
# Its PPD is Debian's cups-pdf one with the program's envelope sizes (EnvelopePaperSizes): C5 set
# to 459.5 x 649.5 pt, and C6, C4, B4 and the F119 form added beside Envelope DL.
# A second queue "PlainPDF" keeps Debian's PPD as it is: a printer that lacks most envelope sizes.
# What is printed lands as a PDF in ~/PDF of the printing user (cups-pdf's default).
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
ppd=$(mktemp)
sed -E -e 's#^(\*\w+ EnvC5/.*)459 649#\1459.5 649.5#' \
  -e 's#^(\*\w+) EnvDL/Envelope DL: (.*)312 624(.*)#&\n\1 EnvC6/Envelope C6: \2323.5 459.5\3\n\1 EnvC4/Envelope C4: \2649.5 919\3\n\1 EnvB4/Envelope B4: \2709 1001\3\n\1 F119/F119: \2295 420\3#' \
  /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd > "$ppd"
lpadmin -p PDF -E -v cups-pdf:/ -P "$ppd" && rm "$ppd"
lpadmin -p PlainPDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

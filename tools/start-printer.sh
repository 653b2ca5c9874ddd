#!/bin/sh
# The printer stand-in: a CUPS scheduler with a default queue on cups-pdf, which prints to PDF files
# under ~/PDF. Mono refuses every page setting when no printer is installed.
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

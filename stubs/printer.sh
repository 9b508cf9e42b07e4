#!/bin/sh
# Stand-in for a real printer: Debian's cups and cups-pdf give a PDF printer, named PDF and set
# as the default, that Mono's printing finds. Printed pages go to cups-pdf's output folder
# (/root/PDF or ~/PDF by default). Needs root; run before the program or its tests.
pgrep -x cupsd >/dev/null || cupsd
until lpstat -r 2>/dev/null | grep -q 'scheduler is running'; do sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

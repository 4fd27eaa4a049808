#!/bin/bash
# Stands in for the check printer: starts CUPS if it is not running and makes the cups-pdf queue "PDF" the default
# printer, with letter paper by default. Each print job (one per deposit notice) becomes a PDF in cups-pdf's Out folder,
# on Debian ~/PDF of the user who printed (e.g. /root/PDF), named job_<job id>-<title>.pdf.
set -e
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
# Letter paper is named "Letter", as Windows drivers name it: the program picks its paper by that name (Debian's PPD
# says "US Letter", and Mono hands a second print job in a process A4 unless the document's paper is set).
ppd=$(mktemp --suffix .ppd)
sed 's#^\*\(PageSize\|PageRegion\|ImageableArea\|PaperDimension\) Letter/US Letter:#*\1 Letter/Letter:#' \
  /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd >"$ppd"
# Label=1 keeps each job's file apart (job id first); TitlePref=1 names it after the job title.
lpadmin -p PDF -E -v cups-pdf:/ -P "$ppd" -o PageSize=Letter -o Label=1 -o TitlePref=1 2>/dev/null
lpadmin -d PDF
rm -f "$ppd"

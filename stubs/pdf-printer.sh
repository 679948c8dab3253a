#!/usr/bin/env bash
# Stand-in printer: there is no printer device here, so this starts CUPS when no scheduler is
# running and makes a cups-pdf queue the default printer. Printed pages land as PDF files under
# the user's ~/PDF. It prints the process id of the scheduler it started (nothing when one was
# already running), so that its caller can stop it. Running it twice does no harm.
set -e
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    /usr/sbin/cupsd -f >/dev/null 2>&1 &
    echo $!
    for i in $(seq 50); do
        lpstat -r 2>/dev/null | grep -q "is running" && break
        sleep 0.2
    done
fi
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

#!/bin/bash
# Stand-ins for the ID-card printer and the capture printer: two CUPS queues on this machine.
# CardPrinter prints to PDF in $HOME/PDF; CapturePrinter sends each job to 127.0.0.1:9100,
# where the program listens when capture is enabled. wmi.txt describes the same two.
set -e
# A cupsd left over (pgrep also sees a dead one) need not answer: ask the scheduler itself.
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpstat -r | grep -q "is running" || tail -20 /var/log/cups/error_log
lpadmin -p CardPrinter -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -p CapturePrinter -E -v socket://127.0.0.1:9100
lpstat -p

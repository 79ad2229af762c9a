#!/bin/sh
# Printer stand-in. This machine has no printer, so printing goes to a PDF queue of CUPS
# (Debian's cups with printer-driver-cups-pdf): this script installs them if they are missing,
# starts cupsd and adds the queue "PDF" as the default printer. cups-pdf writes each printed
# job as a PDF file into the PDF folder of the printing user's home (~/PDF).
set -e
SUDO=""; [ "$(id -u)" = 0 ] || SUDO=sudo
if ! command -v cupsd >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
  $SUDO apt-get update
  $SUDO env DEBIAN_FRONTEND=noninteractive apt-get install -y cups printer-driver-cups-pdf
fi
pgrep -x cupsd >/dev/null || $SUDO cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || $SUDO lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
$SUDO lpadmin -d PDF

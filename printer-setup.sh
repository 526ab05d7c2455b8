#!/bin/sh
# Printer stand-in (DESIGN 7): sets up CUPS with the cups-pdf queue "PDF" as the default printer, so
# the program lists it and its printed pages land as PDF files under ~/PDF (cups-pdf's "Out ${HOME}/PDF").
# Needs Debian's cups and printer-driver-cups-pdf (installs nothing); run as root or with sudo.
set -e
[ "$(id -u)" = 0 ] || SUDO=sudo

# The scheduler: start it when it is not running, and wait until it answers.
if ! lpstat -r >/dev/null 2>&1 || lpstat -r | grep -q "not running"; then
    $SUDO /usr/sbin/cupsd
fi
i=0
until lpstat -r 2>/dev/null | grep -q "is running"; do
    i=$((i + 1)); [ $i -le 50 ] || { echo "cupsd did not start" >&2; exit 1; }
    sleep 0.2
done

# The queue: cups-pdf backend with its driver, enabled, accepting jobs, and the default.
if ! lpstat -p PDF >/dev/null 2>&1; then
    $SUDO lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -o printer-is-shared=false
fi
$SUDO cupsenable PDF
$SUDO cupsaccept PDF
$SUDO lpadmin -d PDF
mkdir -p "$HOME/PDF"
lpstat -p PDF -d

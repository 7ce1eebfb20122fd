#!/usr/bin/env bash
# Stand-in for a printer: Debian's CUPS with the cups-pdf driver as the default queue "PDF".
# Each print job lands as a PDF in ~/PDF of the user who prints (root: /root/PDF).
# Run as root; cupsd is started without systemd and left running.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
dpkg -s cups printer-driver-cups-pdf >/dev/null 2>&1 ||
    apt-get install -y -q --no-install-recommends cups printer-driver-cups-pdf
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    /usr/sbin/cupsd -f >/dev/null 2>&1 &
    for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

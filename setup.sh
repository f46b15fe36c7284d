#!/usr/bin/env bash
# Installs what the tests and the program need when it is missing (Debian): Mono, Xvfb,
# poppler-utils, xdg-utils, and CUPS with its PDF printer; starts the CUPS daemon when it is not
# running and adds the PDF printer as the default printer when there is none.
set -euo pipefail
SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || ! command -v pdftoppm >/dev/null || ! command -v xdg-open >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
  $SUDO apt-get update -qq
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -qq mono-complete xvfb xauth poppler-utils fonts-liberation xdg-utils >/dev/null
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf >/dev/null
fi
lpstat -r | grep -q "is running" || $SUDO /usr/sbin/cupsd
until lpstat -r | grep -q "is running"; do sleep 0.2; done
lpstat -d | grep -q "destination:" || { $SUDO /usr/sbin/lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd && $SUDO /usr/sbin/lpadmin -d PDF; }

#!/usr/bin/env bash
# Stands in for a printer, which this machine lacks: Debian's CUPS scheduler with a cups-pdf queue
# named PDF made the default, so the program's print previews (Stampa Griglia) find a printer under
# Mono. A printed page lands as a PDF file in ~/PDF of the user who prints (cups-pdf's Out setting).
# Installs cups and printer-driver-cups-pdf where missing; stubs/start.sh runs it.
set -euo pipefail
as_root() { if [ "$(id -u)" = 0 ]; then "$@"; else sudo "$@"; fi; }

if ! command -v cupsd >/dev/null || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
  as_root apt-get update -q
  as_root env DEBIAN_FRONTEND=noninteractive apt-get install -y -q cups printer-driver-cups-pdf
fi
if ! lpstat -r | grep -q "scheduler is running"; then
  as_root cupsd
  for _ in $(seq 50); do lpstat -r | grep -q "scheduler is running" && break; sleep 0.2; done
fi
lpstat -p PDF >/dev/null 2>&1 || as_root lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
as_root lpadmin -d PDF

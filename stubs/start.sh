#!/usr/bin/env bash
# Starts the shift leader's program on this machine: PostgreSQL and the SQL Server stand-in with the
# schema and the sample data (stubs/database.sh --sample), the virtual printer (stubs/printer.sh), the
# folder c:\PI_TEMP that the daily print-outs are copied into (MONO_IOMAP=all maps it to c:/PI_TEMP in
# the current folder), then FenlaRix0.exe under Mono on the desktop's display, or on a virtual Xvfb
# display when there is none.
set -euo pipefail
cd "$(dirname "$0")/.."
bash stubs/database.sh --sample
bash stubs/printer.sh
cd 004_FenlaRix0/src/bin/Debug/net48
mkdir -p c:/PI_TEMP
export LANG=it_IT.UTF-8 MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  exec mono FenlaRix0.exe
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono FenlaRix0.exe
fi

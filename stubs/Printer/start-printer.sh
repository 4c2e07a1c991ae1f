#!/bin/bash
# Stand-in for the office's printer that dlgReportViewer asks for (chkPrinter: PrinterSettings.
# InstalledPrinters) and that Document.Print sends reports to: a local CUPS with one raw queue,
# SPICS_Printer (the default), whose backend writes each job (the PostScript that Mono's
# System.Drawing prints) to a file, /tmp/spics-printer.prn unless SPICS_PRINTER_FILE says otherwise.
# (CUPS's own file: device needs the filters of the full cups package; a 3-line backend does it.)
# Run as root, no systemd needed; installs cups-daemon, cups-client and libcups2 (Mono's printing
# library) with apt-get when missing. Safe to run again. Stop it: kill "$(cat /tmp/spics-printer/cupsd.pid)".
set -e
QUEUE=SPICS_Printer
OUT=${SPICS_PRINTER_FILE:-/tmp/spics-printer.prn}
STATE=/tmp/spics-printer
pkgs="cups-daemon cups-client libcups2"
missing=$(for p in $pkgs; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get install -y -q $missing >/dev/null || { apt-get update -q >/dev/null; apt-get install -y -q $missing >/dev/null; }
fi

# The backend: spicsfile:<path> gets the job's bytes (runs as the lp user: mode 755)
cat > /usr/lib/cups/backend/spicsfile <<'SH'
#!/bin/sh
[ $# -eq 0 ] && { echo 'file spicsfile "Unknown" "SPICS print-to-file"'; exit 0; }
umask 022; if [ -n "$6" ]; then cat "$6"; else cat; fi > "${DEVICE_URI#spicsfile:}"
SH
chmod 755 /usr/lib/cups/backend/spicsfile
mkdir -p "$STATE" /run/cups
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  /usr/sbin/cupsd -f >>"$STATE/cupsd.out" 2>&1 </dev/null &
  echo $! > "$STATE/cupsd.pid"
  for i in $(seq 1 50); do
    lpstat -r 2>/dev/null | grep -q "is running" && break
    sleep 0.1
  done
  lpstat -r 2>/dev/null | grep -q "is running" || { echo "cupsd did not start; see $STATE/cupsd.out" >&2; exit 1; }
fi
if ! lpstat -v "$QUEUE" 2>/dev/null | grep -q "spicsfile:$OUT"; then
  lpadmin -p "$QUEUE" -E -v "spicsfile:$OUT" -m raw -D "SPICS printer (writes to $OUT)" 2>/dev/null
fi
cupsenable "$QUEUE"; cupsaccept "$QUEUE"
lpadmin -d "$QUEUE"
echo "printer $QUEUE (default) prints to $OUT"

#!/bin/bash
# Stand-in printer device (no real printer here): a CUPS queue "MiteRioPrinter", set as the default,
# that writes whatever is printed to a file under /tmp/printer/. The program lists it among the
# installed printers and prints to it by name; the report engine stand-in (stubs/VBReport) writes
# each printed page as a PNG under <temp>/VBReportPrinter/<printer name>/.
# Needs Debian's cups and cups-client (installed by .ci/run). Usage: bash stubs/printer/start.sh
command -v cupsd >/dev/null 2>&1 || { echo "cups is not installed: no printer"; exit 0; }
grep -q "^FileDevice Yes" /etc/cups/cups-files.conf 2>/dev/null || echo "FileDevice Yes" >> /etc/cups/cups-files.conf
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    for i in $(seq 1 30); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 1; done
fi
mkdir -p /tmp/printer
if ! lpstat -p MiteRioPrinter >/dev/null 2>&1; then
    lpadmin -p MiteRioPrinter -E -v file:///tmp/printer/out.prn -m raw 2>/dev/null
    lpadmin -d MiteRioPrinter
fi
echo "printer: $(lpstat -d 2>/dev/null)"

#!/usr/bin/env bash
# Stand-in printer: Mono's print preview needs an installed printer, so this starts a CUPS server
# with one default printer, StandIn, that writes to /dev/null. Needs Debian's cups and cups-bsd.
set -e
grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpadmin -p StandIn -E -v file:///dev/null
lpadmin -d StandIn

#!/bin/bash
# Stand-in for a label printer installed on the Windows spooler: a local CUPS queue "Labels" whose device
# is a file, so that a label printed through System.Drawing.Printing (Mono: libgdiplus + libcups) ends as
# a PostScript job file. Usage (as root): setup.sh <job file>. Needs Debian's cups-daemon, cups-client and
# cups-core-drivers (pstops). cupsd listens on localhost and its local socket only (Debian's cupsd.conf).
set -e
if ! grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || grep -q '^Browsing Yes' /etc/cups/cupsd.conf; then
  grep -q '^FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
  # Nothing is announced to the network.
  sed -i 's/^Browsing Yes/Browsing No/' /etc/cups/cupsd.conf
  # A scheduler already running reads the setting again on SIGHUP.
  pid=$(pgrep -x cupsd || true); [ -n "$pid" ] && kill -HUP $pid && sleep 2
fi
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
  mkdir -p /run/cups
  /usr/sbin/cupsd
  for i in $(seq 1 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
fi
lpadmin -p Labels -E -v "file://$1" -P "$(dirname "$0")/Labels.ppd" 2>/dev/null

#!/usr/bin/env bash
# Stand-in printer for the print preview: Mono's preview draws pages only for a valid installed printer.
# Starts CUPS (Debian's cups) and makes a raw queue "Preview" the default; its device is a socket on
# 127.0.0.1:9100 that nothing serves, so a job sent to it prints nowhere. Safe to run twice.
set -eu
running() { lpstat -r 2>/dev/null | grep -q "is running"; }
running || cupsd
for _ in $(seq 30); do running && break; sleep 1; done
lpstat -p Preview >/dev/null 2>&1 || lpadmin -p Preview -E -v socket://127.0.0.1:9100
lpadmin -d Preview

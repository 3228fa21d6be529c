#!/bin/sh
# Stands in for the printers of a Windows machine: creates the CUPS queues the add-in and its
# driver SDK stand-in see (two large-format roll printers of LPSDKControllerLib/printers.xml and
# one other printer). Starts cupsd when it is not running; safe to run again.
set -e
export LC_ALL=C

if [ "$(lpstat -r 2>/dev/null)" != "scheduler is running" ]; then
    cupsd
    i=0
    until [ "$(lpstat -r 2>/dev/null)" = "scheduler is running" ]; do
        i=$((i + 1))
        [ "$i" -gt 50 ] && { echo "cupsd did not start" >&2; exit 1; }
        sleep 0.2
    done
fi

for q in RollPrinter24 RollPrinter44 OfficeLaser; do
    if ! lpstat -p "$q" >/dev/null 2>&1; then
        lpadmin -p "$q" -E -v file:///dev/null
    fi
done

lpstat -p

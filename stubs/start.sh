#!/bin/bash
# Stands in for starting Office with the add-in installed: creates the printers, starts a display
# when there is none, names the help viewer and runs the stand-in Office host (stubs/Host).
# Builds nothing: run `bash build.sh --no-test` first.
# Usage: bash stubs/start.sh <excel|word|powerpoint> <version> <document>
set -e
here="$(cd "$(dirname "$0")" && pwd)"
bash "$here/printers.sh" >/dev/null
if [ -z "$DISPLAY" ]; then
    if [ ! -e /tmp/.X99-lock ]; then
        Xvfb :99 >/dev/null 2>&1 &
        sleep 1
    fi
    export DISPLAY=:99
fi
export MONO_IOMAP=all
export MONO_HELP_VIEWER="$here/help-viewer.sh"
exec mono "$here/Host/bin/Debug/net48/OfficeHost.exe" "$@"

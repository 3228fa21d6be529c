#!/bin/bash
# Starts the add-in in the stand-in Office host (stubs/Host), with the printers, a display and
# the help viewer the host needs. Builds nothing: run `bash build.sh --no-test` first.
# Usage: bash stubs/start.sh <excel|word|powerpoint> <version> <document>
set -e
here="$(cd "$(dirname "$0")" && pwd)"
bash "$here/printers.sh" >/dev/null
if [ -z "$DISPLAY" ]; then
    Xvfb :99 >/dev/null 2>&1 &
    export DISPLAY=:99
    sleep 1
fi
export MONO_IOMAP=all
export MONO_HELP_VIEWER="$here/help-viewer.sh"
exec mono "$here/Host/bin/Debug/net48/OfficeHost.exe" "$@"

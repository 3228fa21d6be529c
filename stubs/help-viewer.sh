#!/bin/sh
# Stands in for the help viewer the Office host opens the add-in's help with (Mono runs the
# program named by MONO_HELP_VIEWER): records the help file it is given in the print log.
log="${OFFICETOOLBAR_PRINT_LOG:-${TMPDIR:-/tmp}/officetoolbar-print.log}"
file=$(printf '%s' "$1" | tr '\\' '/')
if [ -f "$file" ]; then state=found; else state=missing; fi
printf 'Help\tfile=%s\t%s\n' "$1" "$state" >> "$log"

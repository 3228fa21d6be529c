#!/bin/bash
# Builds the add-in, its stand-ins and the tests, then runs the tests under Mono.
# Usage: bash build.sh          (build and test)
#        bash build.sh --no-test (build only)
set -e
cd "$(dirname "$0")"
bash stubs/winspool/build.sh
[ -f stubs/Host/Host.vbproj ] && dotnet build -nologo -v q stubs/Host/Host.vbproj
dotnet build -nologo -v q tests/OfficeToolbar.Tests/OfficeToolbar.Tests.vbproj
[ "$1" = "--no-test" ] && exit 0
export MONO_IOMAP=all
# The tests start from an empty registry of their own and write their own print log (Mono keeps
# the current user's registry under $HOME, the machine's under MONO_REGISTRY_PATH).
export MONO_REGISTRY_PATH=$(mktemp -d)
export OFFICETOOLBAR_PRINT_LOG=$MONO_REGISTRY_PATH/print.log
# The help viewer the start command names, for the tests that open the help.
export MONO_HELP_VIEWER="$PWD/stubs/help-viewer.sh"
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
set +e
HOME=$MONO_REGISTRY_PATH mono "$runner" tests/OfficeToolbar.Tests/bin/Debug/net48/OfficeToolbar.Tests.dll -noshadow 2>&1 | tee "$MONO_REGISTRY_PATH/tests.log"
status=${PIPESTATUS[0]}
set -e
line=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$MONO_REGISTRY_PATH/tests.log" | tail -1)
total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
errors=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
failed=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
skipped=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
total=${total:-0}; errors=${errors:-1}; failed=${failed:-0}; skipped=${skipped:-0}
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$status" = 0 ] && [ "$failed" = 0 ] && [ "$errors" = 0 ]

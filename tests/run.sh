#!/usr/bin/env bash
# The README's test command: builds the program and its tests, runs them under Mono on a virtual
# display with a window manager (screens get activated as on the handheld), and closes with the
# line 'N passed, N failed'.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests -c Release -nologo -v q -clp:ErrorsOnly || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe"
out=$(mktemp)
xvfb-run -a sh -c 'matchbox-window-manager -use_titlebar no & exec mono "$0" tests/bin/Release/net48/ValtatiaPelviTor.Tests.dll -noshadow -parallel none < /dev/null' "$runner" 2>&1 | tee "$out"
rc=${PIPESTATUS[0]}
summary=$(grep -a -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out" | tail -n 1)
rm -f "$out"
read -r total errors failed skipped <<< "$(echo "$summary" | tr -dc '0-9 ' | tr -s ' ')"
if [ -z "${total:-}" ]; then
    echo "0 passed, 1 failed"
    exit 1
fi
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"
[ "$rc" -eq 0 ] && [ "$((errors + failed))" -eq 0 ] && [ "$total" -gt 0 ]

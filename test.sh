#!/usr/bin/env bash
# Builds every project and runs the tests under Mono (with the database stand-in and a virtual
# display); the last line it prints is "N passed, N failed".
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build HotelManagement.slnx -nologo -v q -clp:ErrorsOnly || exit 1
out=tests/HotelTests/bin/Debug/net48
log=$(mktemp)
bash database/with-database.sh "$out/BHM05.INI" xvfb-run -a mono "$out/xunit.console.exe" "$out/HotelTests.dll" -noshadow 2>&1 | tee "$log"
rc=${PIPESTATUS[0]}
summary=$(grep -E 'Total: [0-9]+' "$log" | tail -1)
rm -f "$log"
total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
[ -n "$summary" ] || { total=0; failed=0; errors=1; skipped=0; }
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$rc" -eq 0 ] && [ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]

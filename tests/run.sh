#!/bin/bash
# Builds the program, its stand-ins and the tests, starts the stand-ins on a fresh sheets folder
# and a fresh home (registry and settings), runs the tests under Xvfb and prints "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
for project in tests/GTickets.Tests stubs/GoogleStandIn/GoogleStandIn stubs/LicenceStandIn/LicenceStandIn; do
    dotnet build "$project.vbproj" -nologo -v q
done
work=$(mktemp -d)
mkdir -p "$work/home" "$work/sheets"
export MONO_IOMAP=all HOME="$work/home" GTICKETS_SHEETS="$work/sheets"
mono stubs/GoogleStandIn/bin/Debug/net48/GoogleStandIn.exe 8092 "$work/sheets" > "$work/google.log" 2>&1 &
google=$!
mono stubs/LicenceStandIn/bin/Debug/net48/LicenceStandIn.exe 8093 > "$work/licence.log" 2>&1 &
licence=$!
trap 'kill $google $licence 2>/dev/null; rm -rf "$work"' EXIT
sleep 2
kill -0 $google $licence || { cat "$work"/*.log; exit 1; }
cd tests/bin/Debug/net48
set +e
xvfb-run -a mono xunit.console.exe GTickets.Tests.dll -parallel none -noappdomain -xml "$work/results.xml" "$@"
status=$?
total=$(grep -o 'total="[0-9]*"' "$work/results.xml" | head -1 | grep -o '[0-9]*')
passed=$(grep -o 'passed="[0-9]*"' "$work/results.xml" | head -1 | grep -o '[0-9]*')
echo "${passed:-0} passed, $(( ${total:-0} - ${passed:-0} )) failed"
exit $status

#!/bin/bash
# Starts G-Tickets here as a user would: builds it, starts the stand-ins of stubs/ (Google Sheets and
# its Apps Script on 127.0.0.1:8092, the licence server on localhost:8093, as src/app.config names
# them) and runs the program under Mono, in Xvfb when there is no display.
set -e
cd "$(dirname "$0")"
for project in src/GTickets stubs/GoogleStandIn/GoogleStandIn stubs/LicenceStandIn/LicenceStandIn; do
    dotnet build "$project.vbproj" -nologo -v q
done
sheets="${GTICKETS_SHEETS:-$HOME/.gtickets-sheets}"
mkdir -p "$sheets"
[ -e "$sheets/sample.csv" ] || cp stubs/sheets/sample.csv "$sheets/"
export MONO_IOMAP=all
mono stubs/GoogleStandIn/bin/Debug/net48/GoogleStandIn.exe 8092 "$sheets" &
google=$!
mono stubs/LicenceStandIn/bin/Debug/net48/LicenceStandIn.exe 8093 > /dev/null &
licence=$!
trap 'kill $google $licence' EXIT
sleep 2
if [ -n "$DISPLAY" ]; then
    mono src/bin/Debug/net48/GTickets.exe
else
    xvfb-run -a mono src/bin/Debug/net48/GTickets.exe
fi

#!/usr/bin/env bash
# Builds, starts the blog stand-in (stubs/AmebaServer) with the sample data on a free port, runs
# the program with http_proxy pointing at it, and stops the stand-in when the window closes.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build -v q -nologo stubs/AmebaServer/AmebaServer.vbproj
dotnet build -v q -nologo src/AmebloSPAMEraser.vbproj
log=$(mktemp)
mono stubs/AmebaServer/bin/Debug/net48/AmebaServer.exe stubs/sample-data.txt > "$log" &
server=$!
tail -f "$log" &
trap 'kill $server $!; rm -f "$log"' EXIT
until grep -q '^http_proxy=' "$log"; do kill -0 $server; sleep 0.2; done
export "$(grep -m1 '^http_proxy=' "$log")"
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a)
"${display[@]}" mono src/bin/Debug/net48/AmebloSPAMEraser.exe

#!/usr/bin/env bash
# Starts the program with the stand-in for the local search web service (stubs/LocalSearchService)
# on port 8089, which gets the program's requests through http_proxy, and the stand-in for the
# web browser (stubs/browser), which xdg-open runs through $BROWSER. Stops the service stand-in
# when the program exits.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build -v q stubs/LocalSearchService/LocalSearchService.vbproj
dotnet build -v q src/YahooLocalSearchVB.vbproj
mono stubs/LocalSearchService/bin/Debug/net48/LocalSearchService.exe &
service=$!
trap 'kill $service' EXIT
http_proxy=http://127.0.0.1:8089 BROWSER="$PWD/stubs/browser" mono src/bin/Debug/net48/YahooLocalSearchVB.exe

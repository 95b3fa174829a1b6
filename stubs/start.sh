#!/usr/bin/env bash
# Starts the add-in in the stand-in Excel: builds it, sets up and starts the replacement database, starts
# the web-service replacement on 127.0.0.1:8731 and opens the host window (needs a display).
set -euo pipefail
cd "$(dirname "$0")/.."
command -v mono >/dev/null || { apt-get update -qq; DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete; }
bash stubs/setup-db.sh
for p in src/FenbeNixDataMining.vbproj stubs/ExcelHost/ExcelHost.vbproj stubs/WebService/WebService.vbproj; do
  dotnet build "$p" -nologo -v q
done
export MONO_IOMAP=all
mono stubs/WebService/bin/Debug/net48/WebDataService.exe &
service=$!
trap 'kill $service' EXIT
mono stubs/ExcelHost/bin/Debug/net48/ExcelHost.exe src/bin/Debug/net48/FenbeNixDataMining.dll

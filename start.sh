#!/usr/bin/env bash
# Builds and starts the add-on (under Xvfb when there is no display); see README.md.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || [ -z "$(fc-list 'Liberation Sans' 2>/dev/null)" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth fonts-liberation >/dev/null
fi
export MONO_IOMAP=all
# Microsoft Sans Serif, the forms' font, as Liberation Sans, which measures as it does.
export FONTCONFIG_FILE="$PWD/fonts.conf"
dotnet build AddonFrigorifico.sln -v q -nologo
# The SQL Server stand-in at the address of the program's settings; its catalogs stay in data/.
mkdir -p data
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --data data --scripts 001_AddonFrigorifico/sql > data/server.log 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for _ in $(seq 100); do grep -q listening data/server.log && break; sleep 0.2; done
cd 001_AddonFrigorifico/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then mono AddonFrigorifico.exe; else xvfb-run -a mono AddonFrigorifico.exe; fi

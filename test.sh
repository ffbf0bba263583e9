#!/usr/bin/env bash
# Installs what is missing, builds everything and runs the tests (see README.md).
set -uo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null || [ -z "$(fc-list 'Liberation Sans' 2>/dev/null)" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth fonts-liberation >/dev/null
fi
export MONO_IOMAP=all
# Microsoft Sans Serif, the forms' font, as Liberation Sans, which measures as it does.
export FONTCONFIG_FILE="$PWD/fonts.conf"
dotnet build AddonFrigorifico.sln -v q -nologo || { echo "0 passed, 1 failed"; exit 1; }
# The tests' own SQL Server stand-in, with catalogs made from the scripts for this run.
data=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14331 --data "$data" --scripts 001_AddonFrigorifico/sql > "$data/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null; rm -rf "$data"' EXIT
for _ in $(seq 100); do grep -q listening "$data/server.log" && break; sleep 0.2; done
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
out=$(mktemp)
(cd 001_AddonFrigorifico/tests/bin/Debug/net48 && xvfb-run -a mono "$runner" AddonFrigorifico.Tests.dll) 2>&1 | tee "$out"
line=$(grep -E 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$out" | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$line")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$line")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$line")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$line")
if [ -z "$line" ]; then total=0; errors=1; failed=0; skipped=0; fi
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ $((errors + failed)) -eq 0 ] && [ "$total" -gt 0 ]

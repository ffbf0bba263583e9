#!/usr/bin/env bash
# Builds and starts the add-on (under Xvfb when there is no display); see README.md.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb >/dev/null
fi
export MONO_IOMAP=all
dotnet build AddonFrigorifico.sln -v q -nologo
cd 001_AddonFrigorifico/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then mono AddonFrigorifico.exe; else xvfb-run -a mono AddonFrigorifico.exe; fi

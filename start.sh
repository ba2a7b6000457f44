#!/usr/bin/env bash
# Builds and starts the program under Mono; under Xvfb where there is no display.
set -eu
cd "$(dirname "$0")"
dotnet build src -nologo -v q
if [ -n "${DISPLAY:-}" ]; then
  exec mono src/bin/Debug/net48/WindowsApplication1.exe
else
  exec xvfb-run -a -s "-screen 0 640x480x24" mono src/bin/Debug/net48/WindowsApplication1.exe
fi

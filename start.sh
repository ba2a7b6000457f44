#!/usr/bin/env bash
# Builds and starts the program under Mono; under Xvfb where there is no display.
# "bash start.sh board" first links /dev/ttyUSB9 to the board stand-in (stubs/PowerBoard) through
# a socat pseudo-terminal pair; the stand-in prints the frames it receives here.
set -eu
cd "$(dirname "$0")"
dotnet build src -nologo -v q
if [ "${1:-}" = board ]; then
  dotnet build stubs/PowerBoard -nologo -v q
  end=$(mktemp -u /tmp/powerboard.XXXXXX)
  socat pty,link=/dev/ttyUSB9,rawer pty,link="$end",rawer &
  trap 'kill $(jobs -p) 2>/dev/null' EXIT
  while [ ! -e "$end" ]; do sleep 0.1; done
  mono stubs/PowerBoard/bin/Debug/net48/PowerBoard.exe "$end" &
fi
if [ -n "${DISPLAY:-}" ]; then
  mono src/bin/Debug/net48/WindowsApplication1.exe
else
  xvfb-run -a -s "-screen 0 640x480x24" mono src/bin/Debug/net48/WindowsApplication1.exe
fi

#!/usr/bin/env bash
# Installs what is missing (Debian's Mono, its Windows Forms, Xvfb, socat), builds, and runs the
# tests under Mono and Xvfb with xunit's console runner, from the test output folder.
set -eu
cd "$(dirname "$0")"
need=()
command -v mono >/dev/null && command -v mcs >/dev/null || need+=(mono-devel)
[ -e /usr/lib/mono/4.5/System.Windows.Forms.dll ] || need+=(libmono-system-windows-forms4.0-cil)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v socat >/dev/null || need+=(socat)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
dotnet build -nologo -v q
cd bin/Debug/net48
set +e
xvfb-run -a mono xunit.console.exe WindowsApplication1.Tests.dll -parallel none -noappdomain | tee /tmp/xunit.$$.log
rc=${PIPESTATUS[0]}
awk -F'[:,] *' '/Total:/ { print "xunit: " $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed" }' /tmp/xunit.$$.log
exit $rc

#!/usr/bin/env bash
# Starts the project: MariaDB with database `labtech` (stubs/db), the server stand-ins, then the host
# stand-in's console (stubs/ControlCenter) on $DISPLAY, or on Xvfb when there is none. Builds first when
# a source is newer than the build. Arguments go to the console.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# the plug-ins log to %windir%\Temp (a Windows host's folder); here a folder of this machine
export windir=${windir:-/tmp/ltwindows}; mkdir -p "$windir/Temp"
exe=stubs/ControlCenter/bin/Debug/net48/ControlCenter.exe
if [ ! -f "$exe" ] || [ ! -f SysaNex/src/bin/Debug/net48/SysaNex.dll ] ||
   [ -n "$(find SysaNex PelnoVik stubs -newer "$exe" \( -name '*.vb' -o -name '*.vbproj' -o -name '*.config' -o -name '*.resx' \) -not -path '*/obj/*' | head -1)" ]; then
  dotnet build Enterprise.sln -nologo -v q
fi
bash stubs/db/start.sh
bash stubs/Servers/start.sh
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a mono "$exe" "$@"; fi

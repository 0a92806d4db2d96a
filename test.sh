#!/usr/bin/env bash
# Builds every project of Enterprise.sln and runs the tests under Mono (windows on Xvfb).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# the plug-ins log to %windir%\Temp (a Windows host's folder); here a folder of this machine
export windir=${windir:-/tmp/ltwindows}; mkdir -p "$windir/Temp"
dotnet build Enterprise.sln -nologo -v q
# The tests start from fresh server stand-ins and a freshly built `labtech` database.
bash stubs/Servers/start.sh --reset
bash stubs/db/start.sh --reset
# When they end, the servers' state and the database are left as seeded, so start.sh starts from the seed.
trap 'bash stubs/Servers/start.sh --reset; bash stubs/db/start.sh --reset' EXIT
xvfb-run -a dotnet test Enterprise.sln --no-build -nologo

#!/usr/bin/env bash
# Starts the remote-agent stand-in for one computer of the host database, in the background (builds it
# and the RMM tool stand-in first when a source is newer). Log and pid: /tmp/ltagent/<id>.log|.pid.
#   bash stubs/Agent/start.sh <computer id>
set -euo pipefail
cd "$(dirname "$0")"
id=${1:?usage: start.sh <computer id>}
exe=Agent/bin/Debug/net48/Agent.exe
if [ ! -f $exe ] || [ -n "$(find Agent EpsRmm ../../PelnoVik/src ../LabTech.Interfaces -name '*.vb' -newer $exe | head -1)" ]; then
  dotnet build Agent/Agent.vbproj -nologo -v q >/dev/null
fi
mkdir -p /tmp/ltagent
# the agent plug-in logs to %windir%\Temp (a Windows host's folder); here a folder of this machine
export windir=${windir:-/tmp/ltwindows}; mkdir -p "$windir/Temp"
pid=/tmp/ltagent/$id.pid
if [ -f $pid ] && kill -0 "$(cat $pid)" 2>/dev/null; then echo "agent for computer $id already runs (pid $(cat $pid))"; exit 0; fi
cd Agent/bin/Debug/net48
MONO_IOMAP=all setsid mono Agent.exe "$id" >>/tmp/ltagent/$id.log 2>&1 </dev/null &
echo $! >$pid
echo "agent for computer $id started (pid $!, log /tmp/ltagent/$id.log)"

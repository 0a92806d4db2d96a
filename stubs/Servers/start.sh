#!/usr/bin/env bash
# Starts the server stand-ins in the background on 127.0.0.1:443 (idempotent: a running one is kept unless its build
# changed since it started, or --restart is given; --reset also drops their kept state, so they start from seed.json).
# Log: /tmp/ixrotix-servers.log. Needs setup.sh (run by install.sh).
set -euo pipefail
cd "$(dirname "$0")"
pidf=/tmp/ixrotix-servers.pid
if [ -f $pidf ] && kill -0 "$(cat $pidf)" 2>/dev/null; then
  [ "${1:-}" = "--restart" ] || [ "${1:-}" = "--reset" ] || find bin/Debug/net48 -type f -newer $pidf -not -name "state.json*" | grep -q . || exit 0
  kill "$(cat $pidf)"; sleep 1
fi
[ "${1:-}" != "--reset" ] || rm -f bin/Debug/net48/state.json
[ -f bin/Debug/net48/Servers.exe ] || dotnet build Servers.vbproj -nologo -v q >/dev/null
nohup mono bin/Debug/net48/Servers.exe > /tmp/ixrotix-servers.log 2>&1 &
echo $! > $pidf
for _ in $(seq 50); do
  (exec 3<>/dev/tcp/127.0.0.1/443) 2>/dev/null && exit 0
  sleep 0.2
done
cat /tmp/ixrotix-servers.log >&2; exit 1

#!/usr/bin/env bash
# Installs what a fresh Debian machine lacks to build, test and run the project.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
need=()
for p in mono-complete xvfb xauth mariadb-server openssl ca-certificates; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  apt-get install -y -qq "${need[@]}" >/dev/null
fi
bash "$(dirname "$0")/stubs/Servers/setup.sh"

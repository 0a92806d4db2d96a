#!/bin/sh
# Checks that this Linux endpoint can run the Ixrotix RMM tool (/tmp/eps.rmm) and the BridaTix installer.
# Prints what is missing and exits 1, or prints the platform and exits 0.
missing=""
[ "$(id -u)" = 0 ] || missing="$missing root-privileges"
for c in wget tar sed chmod mkdir uname; do
  command -v "$c" >/dev/null 2>&1 || missing="$missing $c"
done
case "$(uname -m)" in x86_64|amd64|aarch64|arm64) ;; *) missing="$missing supported-architecture($(uname -m))" ;; esac
[ -w /tmp ] || missing="$missing writable-/tmp"
if [ -n "$missing" ]; then
  echo "Ixrotix requirements missing:$missing"
  exit 1
fi
echo "Ixrotix requirements met on $(uname -sm)"

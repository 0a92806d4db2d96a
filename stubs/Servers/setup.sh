#!/usr/bin/env bash
# Set-up of the server stand-ins (idempotent): a CA and one server certificate carrying every outside host
# name the two plug-ins use, trusted by the machine and by Mono, and those names pointed at 127.0.0.1.
set -euo pipefail
dir=/etc/ixrotix-stubs
names=(bridatix-api.rmm.example cwautomate-api.rmm.example cwpsa.rmm.example
  authorization-service.rmm.example authorization-service.vendor.example authorization-service.rmm.ixrotix.com
  download.ixrotix.com download.vendor.example install.cloud.vendor.example install-ecs.cloud.vendor.example
  ltweb.rmm.example)
mkdir -p "$dir" && cd "$dir"
subj="/O=stubs.ixrotix.work"
[ -f ca.key ] || openssl req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.crt -days 3650 \
  -subj "$subj/CN=Ixrotix stand-in CA" 2>/dev/null
# plus the wildcard subjects the agent part checks installer downloads against
sans=$(printf 'DNS:%s,' "${names[@]}" '*.cloud.vendor.example' '*.bridatix.ixrotix.com'); sans=${sans%,}
if [ ! -f server.pfx ] || [ "$(cat sans 2>/dev/null)" != "$sans" ]; then
  openssl req -newkey rsa:2048 -nodes -keyout server.key -out server.csr -subj "$subj/CN=${names[0]}" 2>/dev/null
  printf 'subjectAltName=%s\nbasicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\n' \
    "$sans" > server.ext
  openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 -out server.crt \
    -extfile server.ext 2>/dev/null
  # 3DES/SHA1 PKCS#12, the form Mono 6.8 reads
  openssl pkcs12 -export -out server.pfx -inkey server.key -in server.crt -passout pass: \
    -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
  echo "$sans" > sans
fi
chmod 644 server.pfx server.crt ca.crt
if ! cmp -s ca.crt /usr/local/share/ca-certificates/ixrotix-stubs-ca.crt; then
  cp ca.crt /usr/local/share/ca-certificates/ixrotix-stubs-ca.crt
  update-ca-certificates >/dev/null
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi
for n in "${names[@]}"; do
  grep -qE "^127\.0\.0\.1[[:space:]]+$n\$" /etc/hosts || echo "127.0.0.1 $n" >> /etc/hosts
done

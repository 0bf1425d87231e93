#!/usr/bin/env bash
# One setup for every stand-in: maps the outside names the code uses to this machine
# (/etc/hosts) and makes a local certificate authority that the machine (and Mono) trusts,
# plus a server certificate for those names. Idempotent. Prints the server .pfx path.
set -euo pipefail
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
CA_DIR="${CA_DIR:-$HERE/.ca}"
NAMES=(smtp.gmail.com api.servicio.example db.example wsaa.afip.gov.ar servicios1.afip.gov.ar wswhomo.afip.gov.ar)
# Two stand-ins serve https on port 443: the API and AFIP each get their own loopback address.
declare -A ADDR=([api.servicio.example]=127.0.0.2 [wsaa.afip.gov.ar]=127.0.0.3 [servicios1.afip.gov.ar]=127.0.0.3 [wswhomo.afip.gov.ar]=127.0.0.3)

# 1. Names -> this machine (a name's other lines are replaced).
for n in "${NAMES[@]}"; do
  a="${ADDR[$n]:-127.0.0.1}"
  if ! grep -qE "^${a//./\\.}[[:space:]]+(.*[[:space:]])?${n//./\\.}([[:space:]]|$)" /etc/hosts; then
    sed "/[[:space:]]${n//./\\.}\([[:space:]]\|$\)/d" /etc/hosts > /tmp/hosts.$$ && cat /tmp/hosts.$$ > /etc/hosts && rm -f /tmp/hosts.$$
    echo "$a $n" >> /etc/hosts
  fi
done

# 2. Tools (only when missing).
need=()
command -v openssl >/dev/null || need+=(openssl)
dpkg -s ca-certificates-mono >/dev/null 2>&1 || need+=(ca-certificates-mono)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq >&2 && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >&2
fi

# 3. CA + server certificate (made once). Each checkout's CA has its own name (Mono's store keeps
# one certificate per subject) and its own file in the system store, so checkouts on one machine
# do not replace each other's trusted CA.
mkdir -p "$CA_DIR"
CA_ID=$(printf '%s' "$CA_DIR" | md5sum | cut -c1-8)
if [ ! -s "$CA_DIR/server.pfx" ] || ! openssl x509 -in "$CA_DIR/ca.crt" -noout -subject | grep -q "$CA_ID"; then
  (
    cd "$CA_DIR"
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -sha256 -keyout ca.key -out ca.crt \
      -subj "/CN=DrateZo stand-in CA $CA_ID" \
      -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" 2>/dev/null
    san=$(printf 'DNS:%s,' "${NAMES[@]}")"DNS:localhost,IP:127.0.0.1"
    openssl req -newkey rsa:2048 -nodes -sha256 -keyout server.key -out server.csr -subj "/CN=${NAMES[0]}" 2>/dev/null
    printf 'basicConstraints=CA:FALSE\nkeyUsage=critical,digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\nsubjectAltName=%s\n' "$san" > server.ext
    openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 -sha256 \
      -extfile server.ext -out server.crt 2>/dev/null
    # Mono reads PKCS#12 with the classic 3DES/SHA1 algorithms; OpenSSL 3 defaults to AES/PBKDF2.
    openssl pkcs12 -export -in server.crt -inkey server.key -certfile ca.crt -out server.pfx \
      -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
    chmod 600 ca.key server.key
  )
fi

# 4. Trust the CA system-wide; ca-certificates-mono's hook runs cert-sync into Mono's store.
if ! cmp -s "$CA_DIR/ca.crt" "/usr/local/share/ca-certificates/dratezo-standin-ca-$CA_ID.crt"; then
  cp "$CA_DIR/ca.crt" "/usr/local/share/ca-certificates/dratezo-standin-ca-$CA_ID.crt"
  update-ca-certificates >&2
fi
# Make sure Mono's store has it even if the hook did not run (cert-sync is idempotent).
command -v cert-sync >/dev/null && cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >&2 || true

# 5. The client certificate the program signs its AFIP login with (the tests copy it beside the program
# as Certificado\certificado.pfx): CUIT 20123456786, from the stand-in CA, with the password the code names.
if [ ! -s "$CA_DIR/certificado.pfx" ] || ! openssl verify -CAfile "$CA_DIR/ca.crt" "$CA_DIR/cliente.crt" >/dev/null 2>&1; then
  (
    cd "$CA_DIR"
    openssl req -newkey rsa:2048 -nodes -sha256 -keyout cliente.key -out cliente.csr -subj "/CN=DrateZo/serialNumber=CUIT 20123456786" 2>/dev/null
    printf 'basicConstraints=CA:FALSE\nkeyUsage=critical,digitalSignature,nonRepudiation\nextendedKeyUsage=clientAuth\n' > cliente.ext
    openssl x509 -req -in cliente.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 -sha256 -extfile cliente.ext -out cliente.crt 2>/dev/null
    openssl pkcs12 -export -in cliente.crt -inkey cliente.key -out certificado.pfx -passout 'pass:<certificate-password>' \
      -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
    chmod 600 cliente.key
  )
fi

echo "$CA_DIR/server.pfx"

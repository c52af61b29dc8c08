#!/usr/bin/env bash
# Starts the mail server replacement (Program.vb of this folder) on 127.0.0.1:2526 unless it is
# already running. Once, it makes a certificate authority and a certificate for localhost that
# the authority signs; the authority goes in Mono's trust store (cert-sync --user, which holds it
# once) before the server starts, as SmtpClient checks the server's certificate. Certificates,
# messages (mail/) and log stay outside the repository, in /var/tmp/obvito-smtp.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
base=${OBVITO_SMTP_DIR:-/var/tmp/obvito-smtp}
port=${OBVITO_SMTP_PORT:-2526}

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }

if ! command -v openssl >/dev/null; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y -q openssl
fi

if ! listening "$port"; then
  mkdir -p "$base"
  if [ ! -f "$base/server.pem" ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=OBVITO mail replacement CA $(date +%Y%m%d%H%M%S)" \
      -keyout "$base/ca.key" -out "$base/ca.pem" 2>/dev/null
    openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$base/server.key" -out "$base/server.csr" 2>/dev/null
    openssl x509 -req -in "$base/server.csr" -CA "$base/ca.pem" -CAkey "$base/ca.key" -CAcreateserial -days 3650 \
      -extfile <(echo "subjectAltName=DNS:localhost") -out "$base/server.pem" 2>/dev/null
  fi
  cert-sync --quiet --user "$base/ca.pem"
  # Mono's SmtpClient starts TLS 1.0 with signatures that OpenSSL 3 takes only at security level 0.
  cat > "$base/openssl.cnf" <<CNF
openssl_conf = default_conf
[default_conf]
ssl_conf = ssl_sect
[ssl_sect]
system_default = system_default_sect
[system_default_sect]
CipherString = DEFAULT:@SECLEVEL=0
CNF
  out=$base/smtp-bin
  dotnet build "$here/Smtp.vbproj" -nologo -v q -c Release -o "$out" >"$base/smtp-build.log" 2>&1 \
    || { cat "$base/smtp-build.log" >&2; exit 1; }
  OPENSSL_CONF=$base/openssl.cnf nohup dotnet "$out/Smtp.dll" --port "$port" --mail "$base/mail" \
    --cert "$base/server.pem" --key "$base/server.key" >>"$base/smtp.log" 2>&1 &
  echo $! >"$base/smtp.pid"
  for _ in $(seq 1 60); do listening "$port" && break; sleep 1; done
  listening "$port" || { echo "The mail server replacement did not start; see $base/smtp.log" >&2; exit 1; }
fi

#!/usr/bin/env bash
# For the update server stand-in: makes a certificate for updates.example in folder $1
# (updates.example.pfx, which the stand-in takes from $UPDATE_CERT), once per folder, and adds it to
# the Mono trust store of this user's config folder ($XDG_CONFIG_HOME, else ~/.config), so the
# program's https requests for updates.example accept the stand-in. cert-sync leaves in that store
# only the certificates it is given, so start.sh and tests/run point it at their run's own folder.
set -e
if [ ! -f "$1/updates.example.pfx" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=updates.example \
    -addext subjectAltName=DNS:updates.example -keyout "$1/updates.example.key" -out "$1/updates.example.pem" 2> /dev/null
  # Mono's TLS reads only the older PKCS#12 ciphers.
  openssl pkcs12 -export -legacy -passout pass: -in "$1/updates.example.pem" -inkey "$1/updates.example.key" \
    -out "$1/updates.example.pfx"
fi
cert-sync --quiet --user "$1/updates.example.pem"

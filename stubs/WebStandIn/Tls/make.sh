#!/usr/bin/env bash
# Makes the web stand-in's TLS files with openssl: its own authority (standin-ca.pem, its key
# standin-ca.key) and the certificate it answers https hosts with (standin.pfx, the key and the
# chain, in a PKCS#12 form Mono 6.8 reads). Run again when an https host joins the names below.
set -euo pipefail
cd "$(dirname "$0")"
names="DNS:*.youtube.com,DNS:youtube.com,DNS:*.google.com,DNS:*.facebook.com,DNS:*.dailymotion.com,DNS:*.udemy.com,DNS:*.safaribooksonline.com,DNS:*.keek.com,DNS:reports.example"
cfg=$(mktemp)
trap 'rm -f "$cfg" leaf.key leaf.csr leaf.crt standin-ca.srl' EXIT
printf '[req]\ndistinguished_name=dn\n[dn]\n[ca]\nbasicConstraints=critical,CA:true\nkeyUsage=critical,keyCertSign,cRLSign\nsubjectKeyIdentifier=hash\n[leaf]\nbasicConstraints=CA:false\nkeyUsage=critical,digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\nsubjectAltName=%s\n' "$names" > "$cfg"
[ -f standin-ca.key ] || openssl req -x509 -newkey rsa:2048 -nodes -keyout standin-ca.key -out standin-ca.pem -days 9000 -subj "/CN=Web stand-in authority" -config "$cfg" -extensions ca
openssl req -newkey rsa:2048 -nodes -keyout leaf.key -out leaf.csr -subj "/CN=Web stand-in" -config "$cfg"
openssl x509 -req -in leaf.csr -CA standin-ca.pem -CAkey standin-ca.key -CAcreateserial -out leaf.crt -days 9000 -extfile "$cfg" -extensions leaf
openssl pkcs12 -export -in leaf.crt -inkey leaf.key -certfile standin-ca.pem -out standin.pfx -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1

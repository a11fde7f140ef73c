#!/bin/sh
# Certificate for the stand-in Webcon gateway (StandInBoard --webcon): a local CA, and a certificate
# for "localhost" signed by it, made once per user in ~/.config/standin-webcon (every checkout uses
# the same). The CA goes into Mono's user store (cert-sync --user; this replaces that store's list,
# the system list stays), so the drivers' own certificate check (no policy errors) accepts the
# stand-in. Mono matches the host name against DNS names only: localhost and 127.0.0.1 are DNS names here.
set -e
d="${XDG_CONFIG_HOME:-$HOME/.config}/standin-webcon"
mkdir -p "$d" && cd "$d"
if [ ! -f localhost.pfx ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=StandIn Webcon CA" \
    -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign" \
    -keyout ca.key -out ca.crt 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout localhost.key -out localhost.csr 2>/dev/null
  printf 'subjectAltName=DNS:localhost,DNS:127.0.0.1,IP:127.0.0.1\nextendedKeyUsage=serverAuth\n' > ext.cnf
  openssl x509 -req -in localhost.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 3650 \
    -extfile ext.cnf -out localhost.crt 2>/dev/null
  openssl pkcs12 -export -passout pass:standin -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 \
    -inkey localhost.key -in localhost.crt -out localhost.pfx
fi
cert-sync --user ca.crt >/dev/null
echo "stand-in gateway certificate: $(pwd)/localhost.pfx (CA trusted by Mono for this user)"

#!/bin/bash
# Setup for the mail server stand-in: its own certificate for the host the program names (smtp.gmail.com),
# made once in /etc/calritec-smtp, trusted by the machine (ca-certificates, and Mono's store through
# cert-sync), and that host resolved to this machine (/etc/hosts). Prints the certificate folder.
set -e
DIR=/etc/calritec-smtp; HOST=smtp.gmail.com; CRT=/usr/local/share/ca-certificates/calritec-smtp.crt
if [ ! -f $DIR/cert.pem ]; then
  mkdir -p $DIR
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=$HOST" -addext "subjectAltName=DNS:$HOST" \
    -addext "basicConstraints=critical,CA:TRUE" -keyout $DIR/key.pem -out $DIR/cert.pem 2>/dev/null
fi
if ! cmp -s $DIR/cert.pem $CRT; then
  cp $DIR/cert.pem $CRT
  update-ca-certificates >/dev/null 2>&1
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt
fi
grep -q "^127.0.0.1[[:space:]]\+$HOST\$" /etc/hosts || echo "127.0.0.1 $HOST" >> /etc/hosts
echo $DIR

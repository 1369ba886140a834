#!/bin/sh
# Starts the stand-in for the update server (run as root): maps update-server.example to
# 127.0.0.1, makes and trusts a self-signed certificate for it, puts the X-StreamLoader
# stand-in into www/download and starts nginx on www/.
set -e
cd "$(dirname "$0")"
grep -q ' update-server.example$' /etc/hosts || echo '127.0.0.1 update-server.example' >> /etc/hosts
if [ ! -f /etc/ssl/private/update-server.key ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=update-server.example \
        -addext subjectAltName=DNS:update-server.example -keyout /etc/ssl/private/update-server.key \
        -out /usr/local/share/ca-certificates/update-server.crt
    update-ca-certificates
fi
dotnet build ../X-StreamLoader -o www/download
nginx -p "$PWD/" -c nginx.conf -e error.log -s stop 2>/dev/null || true
nginx -p "$PWD/" -c nginx.conf -e error.log

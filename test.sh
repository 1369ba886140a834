#!/bin/sh
# Installs and starts what the Updater needs (as root, on Debian 12), builds everything and runs the tests.
set -e
cd "$(dirname "$0")"
apt-get update
DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends mono-devel \
    libmono-system-windows-forms4.0-cil libgdiplus xvfb xauth ca-certificates-mono nginx openssl gcc libc6-dev
stubs/update-server/start.sh
MONO_IOMAP=all xvfb-run -a dotnet test tests

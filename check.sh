#!/bin/bash
# Installs what is missing, builds every part, starts the web host, runs all tests under Xvfb and
# stops the host again.
set -e
cd "$(dirname "$0")"
pkgs="mono-devel mono-fastcgi-server4 nginx-light libgdiplus xvfb"
dpkg -s $pkgs > /dev/null 2>&1 || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $pkgs; }
dotnet build All.slnx
trap 'bash host.sh stop' EXIT
bash stubs/EncryptWseSvcVB/setup-cert.sh
bash host.sh start
xvfb-run -a dotnet test All.slnx --no-build

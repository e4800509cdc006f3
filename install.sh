#!/usr/bin/env bash
# Installs what the site needs to build, test and run: Mono (mono-devel) and its ASP.NET host (mono-xsp4).
set -e
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y --no-install-recommends mono-devel mono-xsp4 ca-certificates-mono libsqlite3-0 curl
command -v npm >/dev/null || apt-get install -y --no-install-recommends nodejs npm

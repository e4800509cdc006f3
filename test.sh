#!/usr/bin/env bash
# Installs, builds, serves the site with its stand-ins (./start.sh) and runs the tests against it.
set -e
cd "$(dirname "$0")"
./install.sh
./build.sh
export PORT="${PORT:-8080}" SITE_URL="http://127.0.0.1:${PORT:-8080}/"
setsid ./start.sh > start.log 2>&1 &
SITE=$!
trap 'kill -- -$SITE 2>/dev/null' EXIT
for i in $(seq 1 120); do
  curl -s -o /dev/null -f "${SITE_URL}blank.aspx" && break
  sleep 1
done
mono tests/bin/xunit.console.exe tests/bin/Tests.dll -parallel none

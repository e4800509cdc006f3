#!/usr/bin/env bash
# Builds the site (src/bin), the stand-ins in stubs/ and the tests, and puts jQuery from the npm
# package where the pages ask for it.
set -e
cd "$(dirname "$0")"
npm install --no-audit --no-fund --silent
mkdir -p src/Javascript
cp node_modules/jquery/dist/jquery.min.js src/Javascript/jquery-3.5.1.min.js
for p in src/App.vbproj host/XspHost.vbproj stubs/SqlServer/SqlServer.vbproj stubs/WebServices/WebServices.vbproj tests/Tests.vbproj; do
  [ -f "$p" ] && dotnet build "$p" -nologo -v q
done

#!/usr/bin/env bash
# Starts the stand-ins (SQL Server on 127.0.0.1:14330 with a fresh copy of src/App_Data/schema.sql,
# the web services on 127.0.0.1:8091) and serves the site (host/XspHost, xsp4's hosting over HttpListener) on 127.0.0.1:${PORT:-8080}.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all PATH="$PWD/host:$PATH"
rm -f stubs/SqlServer/data.db
mono stubs/SqlServer/bin/SqlServerStub.exe 14330 stubs/SqlServer/data.db src/App_Data/schema.sql &
mono stubs/WebServices/bin/WebServicesStub.exe 8091 src/web.config &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
mono src/bin/XspHost.exe 127.0.0.1 "${PORT:-8080}" src

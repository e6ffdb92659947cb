#!/bin/sh
# Starts the nightly ETL run (bin/etl_update.exe) in working folder $1 (default /tmp/etl_update),
# with the settings it reads there: appsetting.xml and c:\powerbi\datasource.txt (SQL Server stand-in).
BIN=$(cd "$(dirname "$0")/../bin" && pwd)
W=${1:-/tmp/etl_update}
mkdir -p "$W" && cp "$(dirname "$0")/src/appsetting.xml" "$W/"
[ -f "$W/c:\\powerbi\\datasource.txt" ] || echo "127.0.0.1/sa/sa/master/127.0.0.1/sa/sa" > "$W/c:\\powerbi\\datasource.txt"
cd "$W" && exec mono "$BIN/etl_update.exe"

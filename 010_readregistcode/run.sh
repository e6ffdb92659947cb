#!/bin/sh
# Starts the registration program (bin/readregistcode.exe, first form r_productno) in working folder
# $1 (default /tmp/readregistcode), with the settings it reads there: appsetting.xml (the warehouse
# it registers) and c:\powerbi\datasource.txt (SQL Server stand-in). Needs a display (DISPLAY).
BIN=$(cd "$(dirname "$0")/../bin" && pwd)
W=${1:-/tmp/readregistcode}
mkdir -p "$W" && cp "$(dirname "$0")/src/appsetting.xml" "$W/"
[ -f "$W/c:\\powerbi\\datasource.txt" ] || echo "127.0.0.1/sa/sa/master/127.0.0.1/sa/sa" > "$W/c:\\powerbi\\datasource.txt"
cd "$W" && exec mono "$BIN/readregistcode.exe"

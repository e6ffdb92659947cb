#!/bin/sh
# Starts the web folder upgrade (bin/iisupdate.exe) in working folder $1 (default /tmp/iisupdate),
# which holds the web-site folders (Powerbi, Powerbi2005); writes the settings it reads there:
# appsetting.xml and c:\powerbi\datasource.txt (SQL Server stand-in).
BIN=$(cd "$(dirname "$0")/../bin" && pwd)
W=${1:-/tmp/iisupdate}
mkdir -p "$W" && cp "$(dirname "$0")/src/appsetting.xml" "$W/"
[ -f "$W/c:\\powerbi\\datasource.txt" ] || echo "127.0.0.1/sa/sa/master/127.0.0.1/sa/sa" > "$W/c:\\powerbi\\datasource.txt"
cd "$W" && exec mono "$BIN/iisupdate.exe"

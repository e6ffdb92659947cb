#!/bin/sh
# Starts the administration program (bin/sysadmin.exe, main window sysadminmain) in working folder
# $1 (default /tmp/sysadmin), with the settings it reads there: appsetting.xml and
# c:\powerbi\datasource.txt (SQL Server stand-in). Needs a display (DISPLAY) and the warehouse
# named by the brand (kingdee: bramelin_kd_k3_dw) on the stand-in, as 008's initialise job makes it.
# OLAP databases are read from 008's store (AMO_STANDIN_DATA, default that of 008/run.sh's default
# working folder), so 多维数据库刷新 finds what 008 generated.
BIN=$(cd "$(dirname "$0")/../bin" && pwd)
W=${1:-/tmp/sysadmin}
mkdir -p "$W" && cp "$(dirname "$0")/src/appsetting.xml" "$W/"
[ -f "$W/c:\\powerbi\\datasource.txt" ] || echo "127.0.0.1/sa/sa/master/127.0.0.1/sa/sa" > "$W/c:\\powerbi\\datasource.txt"
export AMO_STANDIN_DATA=${AMO_STANDIN_DATA:-/tmp/powerbidev/work/olapdata}
cd "$W" && exec mono "$BIN/sysadmin.exe"

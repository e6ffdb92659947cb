#!/usr/bin/env bash
# Starts 008 PowerBIDev (the metadata designer) under Mono: prepares its working folder, starts the
# SQL Server stand-in on 127.0.0.1:1433 if none listens there, and runs bin/PowerBIDev.exe on the
# display ($DISPLAY; an Xvfb :99 is started when none is set). Log in as sa on server 127.0.0.1.
# Working folder: $1 (default /tmp/powerbidev/work). The program reads appsetting.xml from it
# and, for 初始化, CurDir() & "\initdw.sql" / "\init.sql": on Linux those are the files
# "work\initdw.sql" / "work\init.sql" in the folder above, which are prepared here too.
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
WORK=${1:-/tmp/powerbidev/work}
mkdir -p "$WORK"
PARENT=$(dirname "$WORK"); NAME=$(basename "$WORK")
for f in initdw.sql init.sql createtime.sql; do
  cp "$ROOT/008_PowerBIDev/src/$f" "$WORK/$f"
  cp "$ROOT/008_PowerBIDev/src/$f" "$PARENT/$NAME\\$f"
done
[ -f "$WORK/appsetting.xml" ] || echo '<basesetting><erpbrand><value>kingdee</value></erpbrand></basesetting>' > "$WORK/appsetting.xml"
export LOGONSERVER='\\127.0.0.1' Logonserver='\\127.0.0.1'
export AMO_STANDIN_DATA=${AMO_STANDIN_DATA:-$WORK/olapdata}
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  mono "$ROOT/bin/SqlServerStandIn.exe" 1433 "$PARENT/sqldata" > "$PARENT/sqlserver.log" 2>&1 &
  for _ in $(seq 1 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break || sleep 0.2; done
fi
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
cd "$WORK"
exec mono "$ROOT/bin/PowerBIDev.exe"

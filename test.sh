#!/usr/bin/env bash
# Builds the whole suite and runs the tests (xunit under Mono, WinForms on an Xvfb display),
# with the SQL Server and report server stand-ins started on 127.0.0.1 for them.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Suite.slnx -nologo -v quiet
PIDS=()
trap 'kill ${PIDS[@]} 2>/dev/null || true' EXIT
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  PIDS+=($!)
  export DISPLAY=:99
fi
RUN=$(mktemp -d)
if [ -f bin/SqlServerStandIn.exe ]; then
  mono bin/SqlServerStandIn.exe 1433 "$RUN/sqldata" > "$RUN/sqlserver.log" 2>&1 &
  PIDS+=($!)
fi
if [ -d stubs/ReportServer/bin ]; then
  REPORTSERVER_CATALOG="$RUN/catalog" mono bin/WebHost.exe stubs/ReportServer 8085 > "$RUN/reportserver.log" 2>&1 &
  PIDS+=($!)
fi
if [ -x /usr/sbin/mariadbd ] && ! (exec 3<>/dev/tcp/127.0.0.1/3306) 2>/dev/null; then
  # MariaDB serves as the MySQL source server of 001's MySQL jobs.
  mariadb-install-db --no-defaults --user=root --datadir="$RUN/mysql" --auth-root-authentication-method=normal > "$RUN/mariadb-install.log" 2>&1
  /usr/sbin/mariadbd --no-defaults --user=root --datadir="$RUN/mysql" --socket="$RUN/mysqld.sock" --port=3306 --bind-address=127.0.0.1 --pid-file="$RUN/mysqld.pid" > "$RUN/mariadb.log" 2>&1 &
  PIDS+=($!)
fi
for port in 1433 3306; do
  for _ in $(seq 1 50); do
    (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break || sleep 0.2
  done
done
sleep 1
PACKAGES=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" bin/Tests.dll -parallel none -noshadow -verbose > "$RUN/xunit.log" 2>&1 &
XUNIT=$!
tail -n +1 -f --pid=$XUNIT "$RUN/xunit.log" &
# Once every test has run, Mono may time out finalizing the test domain or stall in its WinForms
# timers, and the runner then never prints its summary: it gets a minute to exit, and the
# per-test lines of the finished run decide.
while kill -0 $XUNIT 2>/dev/null && ! grep -q "Finished: *Tests" "$RUN/xunit.log"; do sleep 2; done
for _ in $(seq 1 30); do kill -0 $XUNIT 2>/dev/null && sleep 2; done
kill -9 $XUNIT 2>/dev/null || true
wait $XUNIT 2>/dev/null || true
grep -q "Finished: *Tests" "$RUN/xunit.log" || { echo "the test run did not finish"; exit 1; }
total=$(grep -c "\[FINISHED\]" "$RUN/xunit.log" || true)
failed=$(grep -c "\[FAIL\]" "$RUN/xunit.log" || true)
echo "$((total - failed)) passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$total" -gt 0 ] || exit 1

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
for _ in $(seq 1 50); do
  (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break || sleep 0.2
done
sleep 1
PACKAGES=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
set +e
mono "$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" bin/Tests.dll -parallel none -noshadow 2>&1 | tee "$RUN/xunit.log"
set -e
# Mono may time out finalizing the test domain after the summary; the summary decides then.
summary=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+" "$RUN/xunit.log" | tail -1 || true)
[ -n "$summary" ] || { echo "no test summary"; exit 1; }
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$summary")
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ "$((errors + failed))" -eq 0 ] && [ "$total" -gt 0 ] || exit 1

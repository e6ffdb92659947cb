#!/usr/bin/env bash
# Builds the whole suite and runs the tests (xunit under Mono, WinForms on an Xvfb display).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Suite.slnx -nologo -v quiet
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  XVFB_PID=$!
  trap 'kill $XVFB_PID 2>/dev/null || true' EXIT
  export DISPLAY=:99
  sleep 2
fi
PACKAGES=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" bin/Tests.dll -parallel none

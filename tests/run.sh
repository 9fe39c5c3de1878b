#!/usr/bin/env bash
# Builds everything and runs the tests under Mono. Needs the SQL Server stand-in
# (stubs/SqlServer/start.sh) and a display (DISPLAY, or xvfb-run).
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/CallaRio.slnx" -nologo -v q
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
mono "$runner" "$root/tests/bin/Debug/net48/CallaRio.Tests.dll" -parallel none -noshadow

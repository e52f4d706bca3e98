#!/usr/bin/env bash
# Builds every project of FormExecuter.sln for net48 and runs the xunit tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build FormExecuter.sln -c Release
export MONO_IOMAP=all
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a mono "$runner" tests/*/bin/Release/net48/*.Tests.dll

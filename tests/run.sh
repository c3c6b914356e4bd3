#!/usr/bin/env bash
# Builds the program and the tests, then runs them under mono (inside xvfb-run, since tests open windows).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v q
export MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
  bin/Debug/net48/Tests.dll -noshadow -parallel none "$@"

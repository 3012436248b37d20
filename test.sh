#!/usr/bin/env bash
# Builds the add-in, Outlook's stand-ins and the tests, then runs the tests under Mono on a virtual display.
set -e
cd "$(dirname "$0")"
dotnet build stubs/OutlookHost
dotnet build tests
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/PririLin.Tests.dll

#!/bin/bash
# Builds the program, the stubs and the tests, then runs the tests under Xvfb with Mono.
set -e
cd "$(dirname "$0")"
dotnet build tests/CalbezoHazop.Tests/CalbezoHazop.Tests.vbproj -c Release
export MONO_IOMAP=all
xvfb-run -a mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/CalbezoHazop.Tests/bin/Release/net48/CalbezoHazop.Tests.dll -parallel none

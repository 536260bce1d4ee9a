#!/usr/bin/env bash
# Builds SqlFar and its tests, then runs the tests under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/SqlFar.Tests -c Release
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
# A home of their own, with the Desktop folder where Mono's file dialogs open, keeps the tests
# from reading or writing the user's settings.
home=$(mktemp -d)
mkdir "$home/Desktop"
HOME=$home MONO_IOMAP=all timeout 900 xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/SqlFar.Tests/bin/Release/net48/SqlFar.Tests.dll -parallel none -noshadow

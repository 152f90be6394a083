#!/usr/bin/env bash
# Builds the program, the PowerShell stand-in and the tests, then runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/Office365Manager.Tests.vbproj
out=tests/bin/Debug/net48
cp "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/"* "$out/"
mkdir -p "$HOME/.local/share/temp"
cd "$out"
MONO_IOMAP=all timeout 3000 xvfb-run -a mono xunit.console.exe Office365Manager.Tests.dll -parallel none

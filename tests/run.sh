#!/usr/bin/env bash
# Builds everything (GnG1, WebUpdate, the stand-ins in stubs/, the tests) and runs all tests
# with Mono under Xvfb. The last line is the runner's summary: "N passed, N failed".
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/tests/GnG1.Tests/GnG1.Tests.vbproj" -c Release -nologo -v q
mkdir -p "$HOME/Desktop"
cd "$root/tests/GnG1.Tests/bin/Release/net48"
export MONO_IOMAP=all XDG_DATA_HOME="$root/stubs/appdata"
xvfb-run -a mono GnG1.Tests.exe

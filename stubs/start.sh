#!/usr/bin/env bash
# Builds and starts GnG1 with its stand-ins: the R engine launchers under stubs/appdata (found by
# GnG1's own search through LocalApplicationData, which Mono takes from XDG_DATA_HOME) and the
# update server (Python's http.server on 127.0.0.1, stopped with the program).
# Usage: bash stubs/start.sh [file.GnG1]
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
port=${GNG1_UPDATE_PORT:-8765}
dotnet build "$root/GnG1/GnG1.vbproj" -c Release -nologo -v q
dotnet build "$root/stubs/Setup/gng1_setup.vbproj" -c Release -nologo -v q
bin=$root/GnG1/bin/Release/net48
printf '<appSettings>\n  <add key="UpdateUrl" value="http://127.0.0.1:%s/" />\n</appSettings>\n' "$port" > "$bin/UpdateUrl.config"
python3 -m http.server "$port" --bind 127.0.0.1 --directory "$root/stubs/Setup/bin/Release/net48/update" >/dev/null 2>&1 &
server=$!
trap 'kill $server' EXIT
mkdir -p "$HOME/Desktop"
export MONO_IOMAP=all XDG_DATA_HOME="$root/stubs/appdata"
if [ -n "$DISPLAY" ]; then
    mono "$bin/GnG1.exe" "$@"
else
    xvfb-run -a mono "$bin/GnG1.exe" "$@"
fi

#!/usr/bin/env bash
# Installs what is missing (setup.sh), builds the program and the server stand-in, starts the
# stand-in on 127.0.0.1:8090 (data in $WEBTRACK_DATA, default ~/webtrack-data), then the program
# under Mono; stops the stand-in when the program closes.
set -euo pipefail
cd "$(dirname "$0")"
DATA="${WEBTRACK_DATA:-$HOME/webtrack-data}"
bash setup.sh
dotnet build src/BlackBoxCore.vbproj -nologo -v:q
dotnet build stubs/WebTrack/WebTrack.vbproj -nologo -v:q
LOG="$(mktemp)"
mono stubs/WebTrack/bin/Debug/net48/WebTrack.exe --port 8090 --data "$DATA" >"$LOG" 2>&1 &
SERVER=$!
trap 'kill $SERVER 2>/dev/null; rm -f "$LOG"' EXIT
until grep -q "ready" "$LOG"; do kill -0 $SERVER || { cat "$LOG"; exit 1; }; sleep 0.2; done
MONO_IOMAP=all mono src/bin/Debug/net48/BlackBoxCore.exe

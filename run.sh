#!/usr/bin/env bash
# Starts the program against the stand-in server: builds if needed, starts stubs/StandInServer on a
# free port of 127.0.0.1, points the program's services at it and runs the program with mono.
# The server stops when the program exits. Without a display: xvfb-run -a ./run.sh
set -e
cd "$(dirname "$0")"
PROG=002_MediaFireExplorer/src/bin/Debug/net48/MediaFireExplorer.exe
SRV=stubs/StandInServer/bin/Debug/net48/StandInServer.exe

# Build when the exe is missing or a source file is newer than it.
newer() { [ -f "$2" ] && [ -z "$(find $1 -newer "$2" -type f \( -name '*.vb' -o -name '*.cs' -o -name '*.resx' -o -name '*proj' -o -name '*.png' \) -not -path '*/obj/*' -not -path '*/bin/*' -print -quit)" ]; }
newer "001_ExportToCloud 002_MediaFireExplorer 003_MediafireSDK 004_DorsaRa stubs" "$PROG" || dotnet build 002_MediaFireExplorer/src/MediaFireExplorer.vbproj
newer stubs/StandInServer "$SRV" || dotnet build stubs/StandInServer/StandInServer.csproj

# A free port: one that nothing answers on.
while :; do
  PORT=$((20000 + RANDOM % 40000))
  (exec 3<>/dev/tcp/127.0.0.1/$PORT) 2>/dev/null || break
done
mono "$SRV" "$PORT" &
SRV_PID=$!
trap 'kill $SRV_PID ${APP_PID:-} 2>/dev/null || true' EXIT
trap 'exit 143' INT TERM HUP
for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$PORT) 2>/dev/null && break; sleep 0.2; done

export MEDIAFIRE_API_BASE=http://127.0.0.1:$PORT/api/1.5
export UPLOADMAGNET_BASE=http://127.0.0.1:$PORT/uploadmagnet
export EXPORTTOCLOUD_SERVICE_ROOT=http://127.0.0.1:$PORT/cloud
export GITHUB_API_BASE=http://127.0.0.1:$PORT/github
export BITLY_BASE=http://127.0.0.1:$PORT/shortlinks/bitly
export TINYURL_BASE=http://127.0.0.1:$PORT/shortlinks/tinyurl
export MONO_IOMAP=all
mono "$PROG" "$@" &
APP_PID=$!
wait $APP_PID

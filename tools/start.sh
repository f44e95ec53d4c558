#!/usr/bin/env bash
# Starts the station with the stand-ins of stubs/: the peers (hosts, LAN IO board, the serial
# boards on socat ptys) and, when no DISPLAY is set, Xvfb with openbox on :99.
source "$(dirname "$0")/setup.sh"
cd "$root"

dotnet build src -c Release -nologo -v q
dotnet build stubs/Peers -c Release -nologo -v q -o build/peers
out="$root/src/bin/Release/net48"
mkdir -p "$out/Camera"

serial_pairs "$out"
trap 'kill $(jobs -p) 2>/dev/null || true' EXIT
mono build/peers/Peers.exe "$out" &

if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
pgrep -x openbox >/dev/null || (openbox >/dev/null 2>&1 &)

cd "$out"
LD_PRELOAD="$root/build/ptyserial.so" MONO_IOMAP=all mono IDEALPR.exe

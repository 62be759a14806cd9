#!/usr/bin/env bash
# Starts the GEM engine stand-in and the EQSample program with the shipped settings file.
# The engine runs in this terminal: type host requests into it (see README); `quit` ends both.
cd "$(dirname "$0")"
export MONO_IOMAP=all
bin=001_EQSample/src/bin/Debug
[ -f "$bin/EQSample.exe" ] && [ -f stubs/GemEngine/bin/Debug/GemEngine.exe ] || dotnet build EQSample.All.slnx -nologo -v q || exit 1
gui=""
[ -n "$DISPLAY" ] || gui="xvfb-run -a"
# The program connects on load, so it starts once the engine listens.
(sleep 3; cd "$bin" && exec $gui mono EQSample.exe) &
program=$!
mono stubs/GemEngine/bin/Debug/GemEngine.exe "$bin/XGem.cfg"
pkill -P $program 2>/dev/null; kill $program 2>/dev/null

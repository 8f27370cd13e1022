#!/usr/bin/env bash
# Builds MySAN, sets this machine up as Windows and the MySAN installer would (setup's state, the
# registry, drive folders and configuration files, lives in .state/ and persists between starts),
# then starts the program. Headless: xvfb-run -a ./start.sh
set -e
cd "$(dirname "$0")"
dotnet build src/Mibenix.vbproj -nologo -v q
state="$PWD/.state"
out="$PWD/src/bin/Debug/net48"
export PATH="$out:$PATH"
export MONO_REGISTRY_PATH="$state/registry" MONO_IOMAP=all
HOME="$state/home" mono "$out/Stubs.exe" "$state"
cd "$out"
HOME="$state/home" exec mono MySAN.exe

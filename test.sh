#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, sets up a fresh stand-in machine in a temporary
# folder, and runs the tests under mono and Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build tests/Mibenix.Tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
state=$(mktemp -d)
trap 'rm -rf "$state"' EXIT
export MONO_REGISTRY_PATH="$state/registry" MONO_IOMAP=all
cd tests/bin/Debug/net48
export PATH="$PWD:$PATH"
HOME="$state/home" mono Stubs.exe "$state"
HOME="$state/home" timeout 900 xvfb-run -a mono --debug "$runner" Mibenix.Tests.dll -parallel none -noshadow | tee "$state/run.log"
status=${PIPESTATUS[0]}
# xunit's summary as a plain closing line.
awk '/ Total: /{gsub(",", ""); print $3 - $5 - $7 - $9 " passed, " $5 + $7 " failed, " $9 " skipped"}' "$state/run.log"
exit "$status"

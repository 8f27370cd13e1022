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
HOME="$state/home" xvfb-run -a mono --debug "$runner" Mibenix.Tests.dll -parallel none -noshadow

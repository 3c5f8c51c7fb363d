#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/DrameLor.Tests.vbproj -nologo -v q
packages=$(dotnet nuget locals global-packages --list | sed 's/^[^:]*: *//')
# The tests run with a new HOME of their own, holding the Desktop folder Mono's file dialogs start in.
home=$(mktemp -d); trap 'rm -rf "$home"' EXIT; mkdir "$home/Desktop"
HOME="$home" xvfb-run -a -s "-screen 0 1280x1024x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/DrameLor.Tests.dll -parallel none

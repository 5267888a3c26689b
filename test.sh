#!/usr/bin/env bash
# Builds everything, then runs all the tests under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build Bririvex.sln -nologo -v q
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1920x1080x24" mono "$HOME/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" Tests.dll

#!/usr/bin/env bash
# Builds the solution and runs every test under Mono, with a virtual display for the forms.
set -e
cd "$(dirname "$0")/.."
dotnet build Logic.sln -nologo -v q
export MONO_IOMAP=all LANG=en_IN.UTF-8
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
status=0
xvfb-run -a mono "$runner" tests/bin/Debug/net48/LogicTests.dll -noshadow -parallel none "$@" > tests/bin/xunit.out || status=$?
cat tests/bin/xunit.out
awk '/Total:/ { gsub(",", ""); print $3 - $7 - $9 " passed, " $5 + $7 " failed" }' tests/bin/xunit.out
exit $status

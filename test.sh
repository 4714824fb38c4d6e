#!/usr/bin/env bash
# Builds everything and runs the tests under Mono. The forms need an X display: run it under
# xvfb-run (see README.md).
set -eo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build -c Release -v q --nologo "$here/PepOffLine.sln"
export MONO_IOMAP=all LANG=pt_BR.UTF-8
mono "$here/stubs/WsStandIn/bin/Release/net48/WsStandIn.exe" > /tmp/pepoffline-standin.log 2>&1 &
trap "kill $!" EXIT
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
mono "$runner" "$here/tests/PepOffLine.Tests/bin/Release/net48/PepOffLine.Tests.dll" -parallel none -noshadow | tee /tmp/pepoffline-tests.log
awk -F'[:,] *' '/Total:/ { print $2 - $4 - $6 - $8 " passed, " $4 + $6 " failed, " $8 " skipped" }' /tmp/pepoffline-tests.log

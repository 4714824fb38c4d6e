#!/usr/bin/env bash
# Builds everything, starts the web-service stand-in and runs the tests under Mono; an argument
# runs only the tests whose name contains it. The forms need an X display: run it under xvfb-run
# (see README.md).
set -eo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build -c Release -v q --nologo "$here/PepOffLine.sln"
export MONO_IOMAP=all LANG=pt_BR.UTF-8
# libgdiplus now and then frees a font twice when the finalizer thread deletes fonts while a window
# is drawn. A nursery this large leaves no garbage collection, and so no finalizer, inside the run.
export MONO_GC_PARAMS=nursery-size=256m
mono "$here/stubs/WsStandIn/bin/Release/net48/WsStandIn.exe" > /tmp/pepoffline-standin.log 2>&1 &
trap "kill $! 2>/dev/null || true" EXIT
mono "$here/tests/PepOffLine.Tests/bin/Release/net48/PepOffLine.Tests.exe" "$@"

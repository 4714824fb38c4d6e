#!/usr/bin/env bash
# Builds and starts PepOffLine under Mono, with the web-service stand-in (stubs/WsStandIn) on
# localhost:18080 unless that port already answers. LocalAppData holds the data folder (the sample
# data is copied there when it is missing) and ProgramFiles(x86) points at the program's folder,
# where pathImage finds the images.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
dotnet build -c Release -v q --nologo "$here/PepOffLine.sln" >/dev/null
app="$here/PepOffLine/bin/Release/net48"
export MONO_IOMAP=all LANG=pt_BR.UTF-8 LocalAppData="${LocalAppData:-$HOME/.pepoffline}"
if [ ! -d "$LocalAppData/PepOffLine/XML" ]; then
    mkdir -p "$LocalAppData/PepOffLine/XML"
    cp "$here"/PepOffLine/Dados/*.xml "$LocalAppData/PepOffLine/XML/"
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/18080) 2>/dev/null; then
    mono "$here/stubs/WsStandIn/bin/Release/net48/WsStandIn.exe" >> "$LocalAppData/ws-standin.log" 2>&1 &
fi
exec env "ProgramFiles(x86)=$app" mono "$app/PepOffLine.exe" "$@"

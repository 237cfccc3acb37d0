#!/usr/bin/env bash
# Builds the ruler and starts it under Mono; the arguments are the program's command line.
# It runs through the copy of Mono's binary that the build names after the program (App), so that
# a second start sees the first one by its process name. stubs/fonts.conf stands in for the metrics of
# the MS fonts, so that the captions fit.
set -eu
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v q --disable-build-servers
LANG=ja_JP.UTF-8 MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts.conf" exec src/bin/Debug/net48/App src/bin/Debug/net48/App.exe "$@"

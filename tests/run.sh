#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under Mono in an X server of
# their own (Xvfb, with openbox so that a window can be minimised), which is stopped at the end.
set -eu
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q --disable-build-servers
runner=$(dotnet msbuild tests/Tests.vbproj -nologo -getProperty:XunitConsole48Path --disable-build-servers)
export LANG=ja_JP.UTF-8 MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" bash -c '
  openbox >/dev/null 2>&1 & wm=$!
  mono "$0" tests/bin/Debug/net48/Tests.dll -noshadow -parallel none
  status=$?
  kill $wm
  exit $status' "$runner"

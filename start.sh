#!/usr/bin/env bash
# Builds the program and starts it as its users run it: Russian locale, paths with "\" allowed.
set -e
cd "$(dirname "$0")"
dotnet build src/wall.vbproj -c Release -v q -nologo > /dev/null
# The processor description Windows writes at boot, which the licence code reads.
mono src/bin/Release/net48/regsetup.exe
export LANG=ru_RU.UTF-8 LC_ALL=ru_RU.UTF-8 MONO_IOMAP=all
# Stand-ins for the Windows programs the code starts (explorer.exe, cmd): stubs/bin.
export PATH="$PWD/stubs/bin:$PATH"
mono src/bin/Release/net48/wall.exe "$@"
# An update ends the program and its updater starts it again: the start lasts while either runs.
while pgrep -f "net48/(wall|obnov_2021)\.exe" > /dev/null; do sleep 1; done

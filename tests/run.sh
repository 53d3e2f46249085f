#!/usr/bin/env bash
# Builds the program and its tests, runs the tests under Mono and Xvfb on one thread, and ends
# with the line "N passed, N failed". The Xvfb display runs a window manager (openbox), as every
# desktop does: it activates the windows, which raises the forms' Activated events.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/WallTests.vbproj -c Release -v q -nologo -clp:ErrorsOnly
# The processor description Windows writes at boot, which the licence code reads.
mono src/bin/Release/net48/regsetup.exe
export LANG=ru_RU.UTF-8 LC_ALL=ru_RU.UTF-8 MONO_IOMAP=all
# Stand-ins for the Windows programs the code starts (explorer.exe, cmd): stubs/bin.
export PATH="$PWD/stubs/bin:$PATH"
runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xml=$(mktemp)
set +e
xvfb-run -a -s "-screen 0 1600x1200x24" sh -c 'openbox >/dev/null 2>&1 & sleep 1; exec mono "$0" "$@"' "$runner" tests/bin/Release/net48/WallTests.dll -noshadow -parallel none -xml "$xml" "$@"
rc=$?
set -e
passed=$(grep -o 'passed="[0-9]*"' "$xml" | head -1 | grep -o '[0-9]*' || echo 0)
failed=$(grep -o 'failed="[0-9]*"' "$xml" | head -1 | grep -o '[0-9]*' || echo 0)
echo "${passed:-0} passed, ${failed:-0} failed"
[ "$rc" -eq 0 ] && [ "${failed:-1}" -eq 0 ] && [ "${passed:-0}" -gt 0 ]

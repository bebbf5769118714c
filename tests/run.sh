#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under Mono and Xvfb in a
# temporary working folder and home (MONO_IOMAP=all puts C:\ProgramData there).
set -eu
cd "$(dirname "$0")/.."
command -v mono >/dev/null && command -v xvfb-run >/dev/null || {
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth >/dev/null; }
dotnet build -nologo -v q -clp:ErrorsOnly tests/WinTagEnter.Tests.vbproj
gcc -shared -fPIC -o tests/bin/Debug/net48/libuser32.dll.so stubs/user32.c
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
dll="$PWD/tests/bin/Debug/net48/WinTagEnter.Tests.dll"
work=$(mktemp -d)
cd "$work"
bash "$OLDPWD/stubs/windows-paths.sh"
# Mono may hang on shutdown after the summary; the summary line is the result (.ci/run reads it).
HOME="$work" MONO_IOMAP=all MONO_REGISTRY_PATH="$work/registry" timeout -k 5 240 \
  xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" "$dll" -parallel none -noappdomain "$@"

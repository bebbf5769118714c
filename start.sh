#!/usr/bin/env bash
# Starts WinTagEnter under Mono with the stand-ins from stubs/: the web service on 127.0.0.1:8087
# (WINTAGENTER_SERVER points the program at it) and libuser32.dll.so. Without a DISPLAY it starts
# Xvfb on :99. Data goes where MONO_IOMAP puts C:\ProgramData: ~/C:/ProgramData/WinTagEnter.
set -eu
cd "$(dirname "$0")"
command -v mono >/dev/null && command -v Xvfb >/dev/null && command -v gcc >/dev/null || {
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth gcc >/dev/null; }
dotnet build -nologo -v q -clp:ErrorsOnly src/WinTagEnter.vbproj
dotnet build -nologo -v q -clp:ErrorsOnly stubs/Stubs.vbproj
gcc -shared -fPIC -o src/bin/Debug/net48/libuser32.dll.so stubs/user32.c
if [ -z "${DISPLAY:-}" ]; then Xvfb :99 -screen 0 1024x768x24 >/dev/null 2>&1 & export DISPLAY=:99; sleep 1; fi
mono stubs/bin/Debug/net48/Stubs.exe server 8087 "${WTE_PUBLISHED:-1.0.10}" &
server=$!
trap 'kill $server' EXIT
exe="$PWD/src/bin/Debug/net48/WinTagEnter.exe"
cd "$HOME"
bash "$OLDPWD/stubs/windows-paths.sh"
WINTAGENTER_SERVER=http://127.0.0.1:8087 MONO_IOMAP=all mono "$exe"

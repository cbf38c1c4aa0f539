#!/usr/bin/env bash
# Starts the program as a user starts it, with the stand-ins that the README names: the update
# server on 127.0.0.1:8931 reached through http_proxy, explorer.exe on the PATH, MONO_IOMAP=all for
# the backslash paths, the working folder run/, and the folders that Windows always has: Documents
# and Downloads in the profile. Needs a display (under Xvfb: DISPLAY=:99 bash start.sh).
set -euo pipefail
cd "$(dirname "$0")"
for p in src stubs/UpdateServer stubs/DEFup stubs/explorer; do dotnet build "$p" -nologo -v q "-clp:ErrorsOnly;NoSummary"; done
mkdir -p run/updates "$HOME/Documents" "$HOME/Downloads"
cp stubs/updates/VersDEF.txt stubs/DEFup/bin/Debug/net48/DEFup.exe run/updates/
mono stubs/UpdateServer/bin/Debug/net48/UpdateServer.exe run/updates 8931 &
server=$!
trap 'kill $server' EXIT
cd run
http_proxy=http://127.0.0.1:8931 MONO_IOMAP=all PATH="$PWD/../stubs/explorer:$PATH" \
  mono ../src/bin/Debug/net48/WindowsApplication4.exe
# A language switch restarts the program as a new process: the server stays while one runs.
while pgrep -f WindowsApplication4.exe > /dev/null; do sleep 1; done

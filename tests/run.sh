#!/usr/bin/env bash
# The test command: builds the program, its stand-ins and the tests, then runs the tests under
# Mono as the program runs (MONO_IOMAP=all, update server stand-in on port 8932 through http_proxy), in a new
# profile and working folder. Needs a display; without one it runs itself under xvfb-run.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a bash "$0" "$@"; fi
for p in tests stubs/UpdateServer stubs/DEFup; do dotnet build "$root/$p" -nologo -v q "-clp:ErrorsOnly;NoSummary"; done
work=$(mktemp -d)
mkdir -p "$work/home/Documents" "$work/home/Downloads" "$work/run" "$work/updates"
cp "$root/stubs/updates/VersDEF.txt" "$root/stubs/DEFup/bin/Debug/net48/DEFup.exe" "$work/updates/"
mono "$root/stubs/UpdateServer/bin/Debug/net48/UpdateServer.exe" "$work/updates" 8932 > "$work/server.log" &
server=$!
trap 'kill $server; rm -rf "$work"' EXIT
cd "$work/run"
# Root may read any folder; the tests run without that right, as a user does, so a folder can deny listing.
user=(); if [ "$(id -u)" = 0 ]; then user=(setpriv --bounding-set -dac_override,-dac_read_search); fi
HOME="$work/home" TESTS_WORK="$work" http_proxy=http://127.0.0.1:8932 MONO_IOMAP=all \
  "${user[@]}" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  "$root/tests/bin/Debug/net48/WindowsApplication4.Tests.exe" -parallel none -noshadow -xml "$work/results.xml" "$@" \
  && status=0 || status=$?
# The plain closing line: N passed, N failed.
python3 - "$work/results.xml" <<'PY' || true
import sys, xml.etree.ElementTree as T
a = T.parse(sys.argv[1]).getroot().find('assembly')
print(f"tests: {int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
exit $status

#!/usr/bin/env bash
# Builds all six parts and the tests, then runs the tests under Mono, with the stand-in server of
# stubs/ as their http_proxy, a display from xvfb-run when none is set, and a fresh home folder.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build DeckLister.slnx -nologo -v q
version=$(sed -n 's:.*<Version>\(.*\)</Version>.*:\1:p' DeckLister/src/DeckLister.vbproj)
port=${STUB_PORT:-8765}
python3 stubs/server.py "$port" --version "$version" &
server=$!
trap 'kill $server 2>/dev/null || true' EXIT
sleep 1
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
results=$(mktemp --suffix .xml)
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a -s "-screen 0 1280x1024x24")
status=0
HOME=$(mktemp -d) http_proxy=http://127.0.0.1:$port MONO_IOMAP=all "${display[@]}" \
    timeout 1200 mono "$runner" tests/bin/Debug/DeckLister.Tests.dll -noshadow -parallel none ${XUNIT_ARGS:-} -xml "$results" || status=$?
python3 - "$results" <<'PY'
import sys, xml.etree.ElementTree as ET
a = ET.parse(sys.argv[1]).getroot().find("assembly")
print("%s passed, %s failed, %s skipped" % (a.get("passed"), int(a.get("failed")) + int(a.get("errors", 0)), a.get("skipped")))
PY
exit $status

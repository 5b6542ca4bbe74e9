#!/usr/bin/env bash
# Starts Deck Lister as a user runs it: under Mono, with the stand-in server of stubs/ as its
# http_proxy, and under xvfb-run when no display is set. NEWEST_VERSION sets the version the
# stand-in's update check reports (the program's own by default, so no update is offered).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build DeckLister/src/DeckLister.vbproj -nologo -v q >/dev/null
version=$(sed -n 's:.*<Version>\(.*\)</Version>.*:\1:p' DeckLister/src/DeckLister.vbproj)
port=${STUB_PORT:-8765}
python3 stubs/server.py "$port" --version "${NEWEST_VERSION:-$version}" &
server=$!
trap 'kill $server 2>/dev/null || true' EXIT
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a -s "-screen 0 1280x1024x24")
cd DeckLister/src/bin/Debug
http_proxy=http://127.0.0.1:$port MONO_IOMAP=all "${display[@]}" mono DeckLister.exe "$@"

#!/bin/bash
# Starts AlviVio under Mono: builds when needed, lays out the R host, starts the service stand-in, runs the program.
set -e
root=$(cd "$(dirname "$0")" && pwd)
cd "$root"
# build DIR/PROJ when OUT is missing or older than a source file of DIR
build() { [ -f "$3" ] && [ -z "$(find "$1" -newer "$3" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ] ||
  dotnet build "$1/$2" -c Debug -nologo -v q; }
exe=src/bin/Debug/net48/AlviVio.exe
build src AlviVio.vbproj $exe
bash stubs/rhost/setup.sh

listening() { (exec 3<>/dev/tcp/127.0.0.1/8631) 2>/dev/null; }
if ! listening; then
  build stubs/server server.vbproj stubs/server/bin/Debug/net48/server.exe
  mono stubs/server/bin/Debug/net48/server.exe & spid=$!
  trap 'kill $spid 2>/dev/null' EXIT
  for _ in $(seq 50); do listening && break; sleep 0.2; done
fi

export PATH="$root/stubs/shell:$PATH" MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
if [ -n "$DISPLAY" ]; then mono $exe "$@"; else xvfb-run -a mono $exe "$@"; fi

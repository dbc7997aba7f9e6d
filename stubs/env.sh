# Sourced by start.sh and tests/run.sh: builds when needed, lays out the R host, starts the service stand-in, sets PATH and Mono's variables.
root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
# build DIR/PROJ when OUT is missing or older than a source file of DIR
build() { [ -f "$3" ] && [ -z "$(find "$1" -newer "$3" -type f -not -path '*/bin/*' -not -path '*/obj/*' | head -1)" ] ||
  dotnet build "$1/$2" -c Debug -nologo -v q; }
exe=$root/src/bin/Debug/net48/AlviVio.exe
build "$root/src" AlviVio.vbproj "$exe"
bash "$root/stubs/rhost/setup.sh"

listening() { (exec 3<>/dev/tcp/127.0.0.1/8631) 2>/dev/null; }
if ! listening; then
  build "$root/stubs/server" server.vbproj "$root/stubs/server/bin/Debug/net48/server.exe"
  mono "$root/stubs/server/bin/Debug/net48/server.exe" > /dev/null & spid=$!
  trap 'kill $spid 2>/dev/null' EXIT
  for _ in $(seq 50); do listening && break; sleep 0.2; done
fi

export PATH="$root/stubs/shell:$PATH" MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit

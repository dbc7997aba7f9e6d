#!/bin/bash
# The test command: builds the program, its stand-ins and the tests, then runs every test under Mono and Xvfb.
set -e
export XDG_CONFIG_HOME=${XDG_CONFIG_HOME:-$(mktemp -d)}
source "$(dirname "$0")/../stubs/env.sh"
dotnet build "$root/tests/AlviVio.Tests/AlviVio.Tests.vbproj" -c Debug -nologo -v q
runner=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
xvfb-run -a -s "-screen 0 1400x1000x24" mono "$runner" "$root/tests/AlviVio.Tests/bin/Debug/net48/AlviVio.Tests.dll" -noshadow "$@"

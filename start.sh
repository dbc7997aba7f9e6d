#!/bin/bash
# Starts AlviVio under Mono: builds when needed, lays out the R host, starts the service stand-in, runs the program.
set -e
source "$(dirname "$0")/stubs/env.sh"
if [ -n "$DISPLAY" ]; then mono "$exe" "$@"; else xvfb-run -a -s "-screen 0 1400x1000x24" mono "$exe" "$@"; fi

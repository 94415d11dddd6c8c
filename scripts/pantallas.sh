#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs the example of 008's screens (examples/Pantallas) on the screen
# named by its arguments (under Xvfb when there is no display).
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT/examples/Pantallas/bin/Debug"
if [ -n "${DISPLAY:-}" ]; then mono Pantallas.exe "$@"; else xvfb-run -a mono Pantallas.exe "$@"; fi

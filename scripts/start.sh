#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs the program (under Xvfb when there is no display).
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT/LORVAVEX.MINETRA.Satelites.Dalvatix/src/bin/Debug"
if [ -n "${DISPLAY:-}" ]; then mono eFacturas.exe "$@"; else xvfb-run -a mono eFacturas.exe "$@"; fi

#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs the AuditaNET example (examples/AuditaNET) with its arguments
# (login password [xANC110012|xANP100017]), under Xvfb when there is no display.
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT/examples/AuditaNET/bin/Debug"
if [ -n "${DISPLAY:-}" ]; then mono AuditaNET.exe "$@"; else xvfb-run -a mono AuditaNET.exe "$@"; fi

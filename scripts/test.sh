#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs every test (GUI tests under Xvfb).
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT"
xvfb-run -a dotnet test LORVAVEX.sln --no-build -nologo

#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs the launcher example (examples/Launcher) on the module plug-ins.
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT/examples/Launcher/bin/Debug"
mono Launcher.exe "$@"

#!/usr/bin/env bash
# Builds the solution, starts the stand-ins and runs every test (GUI tests under Xvfb).
source "$(dirname "$0")/common.sh"
need_packages
build
start_services
trap stop_services EXIT
cd "$ROOT"
# a temp folder of the run's own: the file dialogs the screen tests answer list it, and a crowded /tmp
# makes Mono's dialog slow enough to hang when it is answered at once
export TMPDIR="$ROOT/run/tmp"
rm -rf "$TMPDIR" && mkdir -p "$TMPDIR"
# -m:1: the test assemblies share the databases, so they run one after the other
# -noreset: Xvfb does not reset each time its last client leaves (one test process ends before the next starts);
# now and then a test process could not open the display ("Could not open display") without it
xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" dotnet test LORVAVEX.sln --no-build -nologo -m:1 "$@"

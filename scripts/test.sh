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
xvfb-run -a dotnet test LORVAVEX.sln --no-build -nologo -m:1 "$@"

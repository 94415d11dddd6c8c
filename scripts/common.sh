#!/usr/bin/env bash
# Shared steps of scripts/test.sh and scripts/start.sh: packages, build, services on this machine.
set -euo pipefail
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
RUN="$ROOT/run"            # state of this machine's services (logs, data, settings); not tracked
export MONO_IOMAP=all

need_packages() {
  local missing=()
  command -v mono >/dev/null || missing+=(mono-devel)
  command -v xvfb-run >/dev/null || missing+=(xvfb xauth)
  if [ ${#missing[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
  fi
}

build() {
  cd "$ROOT"
  dotnet build LORVAVEX.sln -nologo -v:q -clp:NoSummary
}

start_services() {
  mkdir -p "$RUN"
}

stop_services() {
  :
}

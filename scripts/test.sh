#!/usr/bin/env bash
# Installs what the build and the tests need, builds, and runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth >/dev/null
fi
dotnet build tests
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1024x768x24" dotnet test tests --no-build

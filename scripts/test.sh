#!/usr/bin/env bash
# Installs what the build and the tests need, builds, and runs the tests under Mono and Xvfb on
# the scanning side of the lab (scripts/lab.sh), so that the scans reach only the lab's hosts.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v gcc >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth gcc iproute2 >/dev/null
fi
dotnet build tests
scripts/lab.sh up
trap 'scripts/lab.sh down' EXIT
scripts/lab.sh run env MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 \
  xvfb-run -a -s "-screen 0 1024x768x24" dotnet test tests --no-build

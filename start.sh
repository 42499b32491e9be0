#!/usr/bin/env bash
# Starts the example host on one job of the library: ./start.sh JOB [ARGUMENTS...] (see README).
# Needs what run-tests.sh installs, builds and loads; without a display it runs under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
[ -f example/bin/Debug/net48/Example.exe ] || dotnet build FalconRel.slnx -nologo -v quiet
cd example/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono Example.exe "$@"; else exec xvfb-run -a mono Example.exe "$@"; fi

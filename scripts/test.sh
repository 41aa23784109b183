#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, and runs every test under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
xvfb-run -a dotnet test tests/ALNOZA.Tests/ALNOZA.Tests.vbproj --logger "console;verbosity=normal"

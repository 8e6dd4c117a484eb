#!/bin/sh
# Builds the program, the stand-ins and the tests, then runs every test under Xvfb.
set -e
cd "$(dirname "$0")"
stubs/build.sh
export LD_LIBRARY_PATH="$PWD/stubs/bin" MONO_IOMAP=all
xvfb-run -a dotnet test tests/CalneNex.Tests "$@"

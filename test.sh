#!/bin/sh
# Builds the program, the stand-ins and the tests, then runs every test under Xvfb, with a window
# manager (openbox) so that focus and window states behave as on a desktop.
set -e
cd "$(dirname "$0")"
stubs/build.sh
export LD_LIBRARY_PATH="$PWD/stubs/bin" MONO_IOMAP=all
xvfb-run -a sh -c 'openbox 2>/dev/null & exec dotnet test tests/CalneNex.Tests "$@"' sh "$@"

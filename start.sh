#!/bin/sh
# Starts the editor under the caller's display with the stand-ins from stubs/, writing the sample
# game folder first if it is missing and saying where its exe is.
set -e
cd "$(dirname "$0")"
stubs/build.sh
dotnet build -nologo -v q src/CalneNex.vbproj
[ -f stubs/bin/game/game.exe ] || mono stubs/SampleGame/bin/Debug/net48/SampleGame.exe stubs/bin/game >/dev/null
echo "Sample game: $PWD/stubs/bin/game/game.exe (pick it in the dialog)"
export LD_LIBRARY_PATH="$PWD/stubs/bin" MONO_IOMAP=all
exec mono src/bin/Debug/net48/CalneNex.exe

#!/bin/sh
# Builds the native stand-ins (libkernel32.so, libwinmm.so) into stubs/bin and the sample game
# maker, for the start and test commands; LD_LIBRARY_PATH then points Mono at stubs/bin.
set -e
cd "$(dirname "$0")"
mkdir -p bin
gcc -shared -fPIC -O2 -Wall -o bin/libkernel32.so kernel32.c
gcc -shared -fPIC -O2 -Wall -o bin/libwinmm.so winmm.c -lmpg123
dotnet build -nologo -v q SampleGame/SampleGame.vbproj

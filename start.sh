#!/bin/sh
# Builds the player, the sound stand-in and the sample game, then starts the player on the sample.
set -e
cd "$(dirname "$0")"
out=src/bin/Debug/net48
dotnet build stubs/editor/Editor.vbproj -nologo -v q
gcc -shared -fPIC -o "$out/libwinmm.so" stubs/winmm/winmm.c
mono stubs/editor/bin/Debug/net48/Editor.exe stubs/editor/sample "$out"
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then exec mono "$out/Velnonor.exe"; fi
exec xvfb-run -a -s "-screen 0 1024x768x24" mono "$out/Velnonor.exe"

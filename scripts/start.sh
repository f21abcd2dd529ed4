#!/usr/bin/env bash
# Starts Kakebo (built by scripts/setup.sh) under the Shift-JIS locale with the stand-ins in place.
# Its data lives in db/ beside Kakebo.exe; the folder is made here, as an installer would.
cd "$(dirname "$0")/../003_Kakebo/src/bin/Release"
mkdir -p db
LANG=ja_JP.SJIS MONO_IOMAP=all exec mono Kakebo.exe "$@"

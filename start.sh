#!/usr/bin/env bash
# Starts the WhirlWind stand-in in the background and LADS in the foreground under mono-service,
# from the built outputs (dotnet build LADS.sln), in LADS's output folder, where data/ is made.
# The stand-in ends when LADS does.
set -eu
cd "$(dirname "$0")/LADS/bin/Debug/net48"
export MONO_IOMAP=all
mono ../../../../stubs/WhirlWind/bin/Debug/net48/WhirlWind.exe &
trap 'kill $!' EXIT
mono-service --no-daemon LADS.exe

#!/usr/bin/env bash
# Builds, starts the stand-ins from stubs/ and runs every test project under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build EvdeRix.slnx -v q -nologo
bash stubs/services.sh
# The PDF viewer and reader stand-ins (stubs/pdfreader), behind any installed ones.
export PATH="$PATH:$PWD/stubs/pdfreader"
# The tests empty the program's data folder: give them their own.
export XDG_DATA_HOME="${XDG_DATA_HOME:-$(mktemp -d)}"
# One test project at a time (-m:1): run side by side, a test host under Mono was seen to crash.
MONO_IOMAP=all timeout 50m xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test EvdeRix.slnx --no-build -m:1

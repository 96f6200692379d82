#!/usr/bin/env bash
# Builds, starts the stand-ins from stubs/ and runs the order printer client under Mono.
# The client's fixed printer-server host is reached through http_proxy (the stand-in server).
set -e
cd "$(dirname "$0")"
dotnet build EvdeRix.slnx -v q -nologo
bash stubs/services.sh
# The PDF viewer and reader stand-ins (stubs/pdfreader), behind any installed ones.
export PATH="$PATH:$PWD/stubs/pdfreader"
cd 002_EvdeRix/src/bin/Debug/net48
MONO_IOMAP=all http_proxy=http://127.0.0.1:18080 exec mono EvdeRix.exe

#!/usr/bin/env bash
# Starts the stand-ins the program and the tests talk to, each only if it is not running yet:
# CUPS with its PDF printers (the printer), prosody (the IM server) and StandInServer (the
# printer, order, PDF, admin and POS servers, plus the NCC terminal). Run as root, after a build.
set -e
here=$(cd "$(dirname "$0")" && pwd)
sh "$here/cups/setup.sh"
bash "$here/prosody/start.sh"
if ! (exec 3<>/dev/tcp/127.0.0.1/18080) 2>/dev/null; then
  nohup dotnet "$here/StandInServer/bin/Debug/net10.0/StandInServer.dll" >/tmp/standin.log 2>&1 &
  for i in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/18080) 2>/dev/null && break; sleep 0.5; done
fi

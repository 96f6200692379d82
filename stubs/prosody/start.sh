#!/bin/bash
# Starts the stand-in IM server (Debian's prosody) for EvdeRix's IM channel on 127.0.0.1:5222/5223,
# with a self-signed certificate made here (as root, trusted by this machine), and creates the sender account.
# Usage: start.sh [runtime-dir]   (default /tmp/evderix-prosody; stop with: kill $(cat <dir>/prosody.pid))
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
IMSTUB_RUN=${1:-${IMSTUB_RUN:-/tmp/evderix-prosody}}
export IMSTUB_RUN
CFG="$HERE/prosody.cfg.lua"
mkdir -p "$IMSTUB_RUN/data"
if [ ! -f "$IMSTUB_RUN/im.localhost.crt" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 365 -subj "/CN=im.localhost" -addext "subjectAltName=DNS:im.localhost" \
    -keyout "$IMSTUB_RUN/im.localhost.key" -out "$IMSTUB_RUN/im.localhost.crt" 2>/dev/null
fi
# The IM client checks the server's certificate: as root, this machine trusts it (system and Mono stores).
TRUSTED=/usr/local/share/ca-certificates/evderix-im.localhost.crt
if [ "$(id -u)" = 0 ] && ! cmp -s "$IMSTUB_RUN/im.localhost.crt" "$TRUSTED"; then
  cp "$IMSTUB_RUN/im.localhost.crt" "$TRUSTED"
  update-ca-certificates >/dev/null 2>&1
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null
fi
# Prosody refuses to run as root: as root, run it (and prosodyctl) as the prosody user.
AS=
if [ "$(id -u)" = 0 ]; then chown -R prosody:prosody "$IMSTUB_RUN"; AS="runuser -u prosody --"; fi
if [ -f "$IMSTUB_RUN/prosody.pid" ] && kill -0 "$(cat "$IMSTUB_RUN/prosody.pid")" 2>/dev/null; then
  echo "prosody already running (pid $(cat "$IMSTUB_RUN/prosody.pid"))"
else
  setsid $AS env IMSTUB_RUN="$IMSTUB_RUN" prosody --config "$CFG" -F >"$IMSTUB_RUN/console.log" 2>&1 </dev/null &
  i=0
  until (echo > /dev/tcp/127.0.0.1/5223) 2>/dev/null; do
    i=$((i + 1)); [ $i -gt 50 ] && { echo "prosody did not start, see $IMSTUB_RUN"; exit 1; }
    sleep 0.2
  done
fi
$AS env IMSTUB_RUN="$IMSTUB_RUN" prosodyctl --config "$CFG" register ordersender im.localhost ordersender
echo "prosody listening on 127.0.0.1:5222 and 5223 (direct TLS), data in $IMSTUB_RUN"

-- Stand-in IM server config: Debian's prosody serving the order IM channel (JabberServerName im.localhost).
-- Runtime files (data, pid, log, the self-signed certificate) live in $IMSTUB_RUN; start.sh sets it.
local run = ENV_IMSTUB_RUN or "/tmp/evderix-prosody"

interfaces = { "127.0.0.1" }
c2s_ports = { 5222 }
legacy_ssl_ports = { 5223 }
legacy_ssl_interfaces = { "127.0.0.1" }

data_path = run .. "/data"
pidfile = run .. "/prosody.pid"
log = { info = run .. "/prosody.log" }
plugin_paths = {}

modules_enabled = { "roster", "saslauth", "tls", "disco", "register", "ping", "posix" }
modules_disabled = { "s2s" }
allow_registration = true
min_seconds_between_registrations = 0
c2s_require_encryption = false
authentication = "internal_hashed"
storage = "internal"

certificates = run
ssl = { certificate = run .. "/im.localhost.crt", key = run .. "/im.localhost.key" }
legacy_ssl_ssl = { certificate = run .. "/im.localhost.crt", key = run .. "/im.localhost.key" }

VirtualHost "im.localhost"

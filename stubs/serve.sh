#!/bin/bash
# Stand-in update server for tests and local runs: serves stubs/updateserver/
# (Deskcom/version.txt, info.txt, DeskCom.exe) over HTTPS on port 443 of this machine,
# which fentenor.example points at through a hosts entry (127.0.0.1 fentenor.example).
# Its certificate, made on the first start, is stubs/stand-in.crt: a client trusts it
# with `cert-sync --user stubs/stand-in.crt`.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
bin="$here/../bin"
grep -q 'fentenor\.example' /etc/hosts || echo '127.0.0.1 fentenor.example' >> /etc/hosts
[ -f "$here/stand-in.crt" ] || openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=fentenor.example \
    -addext subjectAltName=DNS:fentenor.example -keyout "$here/stand-in.key" -out "$here/stand-in.crt" 2>/dev/null
# Serve the bar that the build made.
cp "$bin/DeskCom.exe" "$here/updateserver/Deskcom/DeskCom.exe"
cd "$here/updateserver"
exec python3 -c '
import http.server, ssl, sys
server = http.server.ThreadingHTTPServer(("127.0.0.1", 443), http.server.SimpleHTTPRequestHandler)
tls = ssl.SSLContext(ssl.PROTOCOL_TLS_SERVER)
tls.load_cert_chain(sys.argv[1], sys.argv[2])
server.socket = tls.wrap_socket(server.socket, server_side=True)
server.serve_forever()' "$here/stand-in.crt" "$here/stand-in.key"

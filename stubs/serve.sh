#!/bin/bash
# Stand-in update server for tests and local runs: serves stubs/updateserver/
# (Deskcom/version.txt, info.txt, DeskCom.exe) on port 80 of this machine, which
# fentenor.example points at through a hosts entry (127.0.0.1 fentenor.example).
set -e
here="$(cd "$(dirname "$0")" && pwd)"
bin="$here/../bin"
grep -q 'fentenor\.example' /etc/hosts || echo '127.0.0.1 fentenor.example' >> /etc/hosts
# Serve the bar that the build made.
cp "$bin/DeskCom.exe" "$here/updateserver/Deskcom/DeskCom.exe"
exec python3 -m http.server 80 --bind 127.0.0.1 --directory "$here/updateserver"

#!/usr/bin/env bash
# Builds the site, starts it on 127.0.0.1, runs the tests against it and stops it.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
# Free ports on 127.0.0.1 for the site and its FastCGI server, unless given.
free_port() { python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])'; }
export QUAVINOR_PORT=${QUAVINOR_PORT:-$(free_port)}
export QUAVINOR_FCGI_PORT=${QUAVINOR_FCGI_PORT:-$(free_port)}
bash "$top/scripts/start.sh" &
site=$!
trap 'kill $site 2>/dev/null; wait $site 2>/dev/null || true' EXIT
for i in $(seq 1 180); do
  if curl -sf -o /dev/null "http://127.0.0.1:$QUAVINOR_PORT/login.aspx"; then break; fi
  kill -0 $site 2>/dev/null || { echo "the site did not start"; exit 1; }
  sleep 1
done
export QUAVINOR_URL=http://127.0.0.1:$QUAVINOR_PORT/
dotnet test "$top/tests/QuaviNor.Tests.vbproj" -nologo

#!/usr/bin/env bash
# Installs what the site needs from Debian when it is missing: Mono's FastCGI server (which pulls
# mono-devel) and nginx.
set -e
if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-fastcgi-server4 nginx-light >/dev/null
fi

#!/usr/bin/env bash
# Installs the Debian packages COVES needs (idempotent).
set -euo pipefail
need=()
for p in mono-complete mono-fastcgi-server4 nginx-light postgresql libgdiplus; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y "${need[@]}"
fi
# jQuery (used by movil.aspx) from the npm registry into node_modules/ (git-ignored); the build lays it out at JavaScript/jquery.js.
root=$(cd "$(dirname "$0")/.." && pwd)
[ -f "$root/node_modules/jquery/dist/jquery.js" ] || npm install --prefix "$root" --no-save --no-package-lock --no-audit --no-fund jquery@3.7.1

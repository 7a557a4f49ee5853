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

#!/usr/bin/env bash
# Builds COVES and starts PostgreSQL, the SQL Server stand-in, fastcgi-mono-server4 and nginx.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
bash "$root/scripts/install.sh"
bash "$root/scripts/stop.sh"
dotnet build "$root/coves.sln" -nologo -v q
bash "$root/scripts/start-db.sh"
bash "$root/scripts/start-site.sh"

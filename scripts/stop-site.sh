#!/usr/bin/env bash
# Stops nginx and fastcgi-mono-server4.
root=$(cd "$(dirname "$0")/.." && pwd)
. "$root/scripts/settings.sh"
for n in nginx fastcgi; do
  [ -f "$COVES_RUN/$n.pid" ] && kill "$(cat "$COVES_RUN/$n.pid")" 2>/dev/null
  rm -f "$COVES_RUN/$n.pid"
done
exit 0

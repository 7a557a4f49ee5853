#!/usr/bin/env bash
# Stops nginx and fastcgi-mono-server4, and waits until they are gone.
root=$(cd "$(dirname "$0")/.." && pwd)
. "$root/scripts/settings.sh"
for n in nginx fastcgi; do
  if [ -f "$COVES_RUN/$n.pid" ]; then
    pid=$(cat "$COVES_RUN/$n.pid")
    kill "$pid" 2>/dev/null
    for _ in $(seq 1 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
    kill -9 "$pid" 2>/dev/null
    rm -f "$COVES_RUN/$n.pid"
  fi
done
exit 0

#!/usr/bin/env bash
# Stops everything start.sh started.
root=$(cd "$(dirname "$0")/.." && pwd)
bash "$root/scripts/stop-site.sh"
[ -f "$root/scripts/stop-db.sh" ] && bash "$root/scripts/stop-db.sh"
exit 0

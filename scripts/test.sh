#!/usr/bin/env bash
# Builds, starts the whole stack, runs the tests against it, and stops it.
set -uo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
. "$root/scripts/settings.sh"
trap 'bash "$root/scripts/stop.sh"' EXIT
# The tests start from a freshly loaded database.
COVES_DB_RELOAD=1 bash "$root/scripts/start.sh" || exit 1
dotnet test "$root/tests/Coves.Tests.vbproj" -nologo

#!/usr/bin/env bash
# Starts the database side of COVES: a PostgreSQL cluster in $COVES_RUN/pg and the SQL Server
# stand-in (stubs/sqlserver) in front of it on 127.0.0.1:$COVES_SQL_PORT. Idempotent.
set -euo pipefail
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
source "$ROOT/scripts/settings.sh"
mkdir -p "$COVES_RUN"

# PostgreSQL from Debian (scripts/install.sh, which start.sh runs first)
PGBIN="$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -1)"
PGDATA="$COVES_RUN/pg"
as_pg() { runuser -u postgres -- "$@"; }

if [ ! -s "$PGDATA/PG_VERSION" ]; then
  rm -rf "$PGDATA"; mkdir -p "$PGDATA"; chown postgres:postgres "$PGDATA"; chmod 700 "$PGDATA"
  as_pg "$PGBIN/initdb" -D "$PGDATA" -U postgres --auth=trust --encoding=UTF8 --locale=C.UTF-8 >"$COVES_RUN/initdb.log"
fi
chmod o+x "$COVES_RUN" 2>/dev/null || true # postgres must reach $COVES_RUN/pg
PGCTL_OPTS="-c listen_addresses=127.0.0.1 -c port=$COVES_PG_PORT -c unix_socket_directories=$PGDATA -c fsync=off -c max_connections=200"
if ! as_pg "$PGBIN/pg_ctl" -D "$PGDATA" status >/dev/null 2>&1; then
  as_pg "$PGBIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/postgresql.log" -o "$PGCTL_OPTS" -w -t 60 start >/dev/null
fi
PSQL=(as_pg "$PGBIN/psql" -h 127.0.0.1 -p "$COVES_PG_PORT" -U postgres -X -q -v ON_ERROR_STOP=1)
if [ -z "$("${PSQL[@]}" -d postgres -tAc "select 1 from pg_database where datname='$COVES_DB'")" ]; then
  "${PSQL[@]}" -d postgres -c "create database \"$COVES_DB\""
fi

# The stand-in
PIDFILE="$COVES_RUN/sqlserver.pid"
if [ -s "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
  echo "SQL Server stand-in already running (pid $(cat "$PIDFILE"))"; exit 0
fi
SRC="$ROOT/stubs/sqlserver"
OUT="$COVES_RUN/sqlserver-bin"
dotnet build "$SRC/SqlServerStandIn.csproj" -c Release -o "$OUT" -nologo -v q >"$COVES_RUN/sqlserver-build.log" 2>&1 \
  || { cat "$COVES_RUN/sqlserver-build.log"; exit 1; }
COVES_DB_DIR="$ROOT/db" nohup dotnet "$OUT/SqlServerStandIn.dll" >"$COVES_RUN/sqlserver.log" 2>&1 &
echo $! >"$PIDFILE"
for _ in $(seq 1 600); do
  if (exec 3<>"/dev/tcp/127.0.0.1/$COVES_SQL_PORT") 2>/dev/null; then
    grep -E "db-load: (ERROR|done)" "$COVES_RUN/sqlserver.log" || true
    echo "SQL Server stand-in on 127.0.0.1:$COVES_SQL_PORT (PostgreSQL on $COVES_PG_PORT); log $COVES_RUN/sqlserver.log"
    exit 0
  fi
  if ! kill -0 "$(cat "$PIDFILE")" 2>/dev/null; then
    echo "SQL Server stand-in failed to start:"; tail -50 "$COVES_RUN/sqlserver.log"; exit 1
  fi
  sleep 0.5
done
echo "SQL Server stand-in did not answer on port $COVES_SQL_PORT"; tail -50 "$COVES_RUN/sqlserver.log"; exit 1

# COVES settings for the start, stop and test scripts. Each may be overridden from the environment.
: "${COVES_PORT:=8085}"              # nginx: http://127.0.0.1:$COVES_PORT/covesR/
: "${COVES_FCGI_PORT:=9085}"         # fastcgi-mono-server4
: "${COVES_SQL_PORT:=14330}"         # SQL Server stand-in (stubs/sqlserver)
: "${COVES_PG_PORT:=55432}"          # PostgreSQL behind the stand-in
: "${COVES_DB:=radec_coves}"         # database name (BD.aspx lists radec%)
: "${COVES_SQL_USER:=coves}"         # SQL login the site uses
: "${COVES_SQL_PASSWORD:=coves}"
: "${COVES_RUN:=/tmp/coves-run}"     # runtime folder: site, logs, pids, PostgreSQL cluster
: "${COVES_ARCHIVOS:=$COVES_RUN/controlvolumetrico}"  # the station's SAT files folder (C:\controlvolumetrico on the station)
export COVES_PORT COVES_FCGI_PORT COVES_SQL_PORT COVES_PG_PORT COVES_DB COVES_SQL_USER COVES_SQL_PASSWORD COVES_RUN COVES_ARCHIVOS

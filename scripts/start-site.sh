#!/usr/bin/env bash
# Starts fastcgi-mono-server4 (the laid-out site out/covesR at /covesR) behind nginx on 127.0.0.1:$COVES_PORT.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
. "$root/scripts/settings.sh"
site="$root/out/covesR"
mkdir -p "$COVES_RUN/bin" "$COVES_RUN/nginx" "$COVES_RUN/eventlog" "$site/temporales/graficos" "$COVES_ARCHIVOS" \
  "$root/out/radecred/temporales"  # the sibling application's folder where activacion logs its processes
# /radecred/subirarchivo2.aspx, the sibling application's upload page, is a stand-in (stubs/radecred).
cp "$root/stubs/radecred/subirarchivo2.aspx" "$root/out/radecred/"
# /covesR/archivos is the SAT files folder, as on the station.
ln -sfn "$COVES_ARCHIVOS" "$site/archivos"
# Mono compiles markup with Language="vb" by running vbnc: the SDK's Roslyn VB compiler against Mono's 4.5 framework.
sdk=$(dotnet --list-sdks | tail -n 1 | sed 's/^\([^ ]*\) \[\(.*\)\]$/\2\/\1/')
cat > "$COVES_RUN/bin/vbnc" <<VBNC
#!/bin/sh
exec dotnet "$sdk/Roslyn/bincore/vbc.dll" -nostdlib -sdkpath:/usr/lib/mono/4.5 -r:/usr/lib/mono/4.5/mscorlib.dll "\$@"
VBNC
chmod +x "$COVES_RUN/bin/vbnc"
sed -i "s/127\.0\.0\.1,[0-9A-Z_]*/127.0.0.1,$COVES_SQL_PORT/g; s/initial catalog=[a-z_]*/initial catalog=$COVES_DB/; s/\"BD\" value=\"[a-z_]*\"/\"BD\" value=\"$COVES_DB\"/" "$site/web.config"
export PATH="$COVES_RUN/bin:$PATH" MONO_IOMAP=all MONO_EVENTLOG_TYPE="local:$COVES_RUN/eventlog"
# Reports 7 and 8 read the SAT files from C:\controlvolumetrico. Mono 6 takes that name as a relative path
# (MONO_IOMAP no longer maps drive letters; directory listing keeps the backslash as part of the name, file
# opening turns it into a slash), so the site runs from $COVES_RUN, where links by both names point at $COVES_ARCHIVOS.
mkdir -p "$COVES_RUN/C:"
ln -sfn "$COVES_ARCHIVOS" "$COVES_RUN/C:\\controlvolumetrico"
ln -sfn "$COVES_ARCHIVOS" "$COVES_RUN/C:/controlvolumetrico"
cd "$COVES_RUN"
nohup fastcgi-mono-server4 /applications=/covesR:"$site",/radecred:"$root/out/radecred" /socket=tcp:127.0.0.1:$COVES_FCGI_PORT \
  > "$COVES_RUN/fastcgi.log" 2>&1 &
echo $! > "$COVES_RUN/fastcgi.pid"
cat > "$COVES_RUN/nginx/nginx.conf" <<NGINX
daemon off;
pid $COVES_RUN/nginx/nginx.pid;
error_log $COVES_RUN/nginx/error.log;
events {}
http {
  include /etc/nginx/mime.types;
  types { text/html asp; }  # the shared includes and comunes/mensajes.asp are HTML
  access_log $COVES_RUN/nginx/access.log;
  client_body_temp_path $COVES_RUN/nginx/body;
  fastcgi_temp_path $COVES_RUN/nginx/fastcgi;
  proxy_temp_path $COVES_RUN/nginx/proxy;
  uwsgi_temp_path $COVES_RUN/nginx/uwsgi;
  scgi_temp_path $COVES_RUN/nginx/scgi;
  server {
    listen 127.0.0.1:$COVES_PORT;
    charset utf-8;  # Mono sends text/html without the charset of its responseEncoding
    root $root/out;
    location ~ ^/(covesR|radecred)/.*\.(aspx|ascx|asmx|axd)\$ {
      fastcgi_pass 127.0.0.1:$COVES_FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME $root/out\$fastcgi_script_name;
    }
    location /covesR/design/ { try_files \$uri /covesR/design/blank.gif; }
    location /covesR/ { try_files \$uri =404; }
  }
}
NGINX
nohup nginx -c "$COVES_RUN/nginx/nginx.conf" > "$COVES_RUN/nginx/stdout.log" 2>&1 &
echo $! > "$COVES_RUN/nginx.pid"
for i in $(seq 1 120); do
  code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$COVES_PORT/covesR/index.aspx" || true)
  [ "$code" = 200 ] && { echo "COVES at http://127.0.0.1:$COVES_PORT/covesR/index.aspx"; exit 0; }
  sleep 1
done
echo "the site did not answer; see $COVES_RUN/fastcgi.log" >&2; exit 1

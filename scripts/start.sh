#!/bin/bash
# Starts the whole program on this machine: the database (created and filled from db/ on first
# start), a build of the site, the FastCGI Mono server and nginx on 127.0.0.1; prints the URL.
# `bash scripts/start.sh stop` stops the three servers. SAMM_RUN, SAMM_HTTP_PORT, SAMM_FCGI_PORT and
# SAMM_DB (a connection string) run a second instance beside the first.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
RUN="${SAMM_RUN:-$ROOT/run}"; PORT_HTTP=${SAMM_HTTP_PORT:-8061}; PORT_FCGI=${SAMM_FCGI_PORT:-9061}
mkdir -p "$RUN/nginx"
stop() {
  for f in "$RUN/nginx.pid" "$RUN/fastcgi.pid"; do
    [ -f "$f" ] || continue
    p=$(cat "$f"); kill "$p" 2>/dev/null || true
    for i in $(seq 1 20); do kill -0 "$p" 2>/dev/null || break; sleep 0.5; done
    kill -9 "$p" 2>/dev/null || true; rm -f "$f"
  done
}
if [ "$1" = "stop" ]; then stop; [ -n "$SAMM_RUN" ] || bash "$ROOT/scripts/db.sh" stop; exit 0; fi
bash "$ROOT/scripts/db.sh"
[ "$SAMM_NO_BUILD" = 1 ] || dotnet build "$ROOT/src/obtetor.vbproj" -nologo -v q
stop
export MONO_IOMAP=all
# Pages are compiled at run time into a temp folder of this instance, emptied at each start.
rm -rf "$RUN/tmp"; mkdir -p "$RUN/tmp"
TMPDIR="$RUN/tmp" nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:$PORT_FCGI \
  /logfile="$RUN/fastcgi.log" /loglevels=Standard >"$RUN/fastcgi.out" 2>&1 &
echo $! > "$RUN/fastcgi.pid"
cat > "$RUN/nginx/nginx.conf" <<CONF
worker_processes 1;
pid $RUN/nginx.pid;
error_log $RUN/nginx/error.log;
events { worker_connections 64; }
http {
  access_log $RUN/nginx/access.log;
  client_body_temp_path $RUN/nginx/body; fastcgi_temp_path $RUN/nginx/fastcgi;
  proxy_temp_path $RUN/nginx/proxy; uwsgi_temp_path $RUN/nginx/uwsgi; scgi_temp_path $RUN/nginx/scgi;
  include /etc/nginx/mime.types;
  server {
    listen 127.0.0.1:$PORT_HTTP;
    root $ROOT/src;
    location / {
      index index.html;
      fastcgi_index Default.aspx;
      fastcgi_pass 127.0.0.1:$PORT_FCGI;
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
    }
  }
}
CONF
nginx -c "$RUN/nginx/nginx.conf" -p "$RUN/nginx"
for i in $(seq 1 120); do
  c=$(curl -s -o /dev/null -w "%{http_code}" "http://127.0.0.1:$PORT_HTTP/index.html" || true); [ "$c" = 200 ] && break; sleep 1
done
echo "samm: http://127.0.0.1:$PORT_HTTP/forms/cat/cat_marca.aspx"

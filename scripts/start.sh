#!/usr/bin/env bash
# Builds the site and serves it in the foreground on 127.0.0.1:${QUAVINOR_PORT:-8080}:
# fastcgi-mono-server4 on 127.0.0.1:${QUAVINOR_FCGI_PORT:-9001} behind nginx.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
web=$top/QuaviNor
port=${QUAVINOR_PORT:-8080}
fcgi=${QUAVINOR_FCGI_PORT:-9001}
run=$top/.run
bash "$top/scripts/install.sh"
dotnet build "$web/QuaviNor.vbproj" -nologo -v q
mkdir -p "$run"
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
  access_log off;
  client_body_temp_path $run/body;
  fastcgi_temp_path $run/fastcgi;
  proxy_temp_path $run/proxy;
  uwsgi_temp_path $run/uwsgi;
  scgi_temp_path $run/scgi;
  server {
    listen 127.0.0.1:$port;
    location / {
      root $web;
      index default.aspx;
      fastcgi_pass 127.0.0.1:$fcgi;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
fastcgi-mono-server4 /applications=/:"$web" /socket=tcp:127.0.0.1:$fcgi > "$run/fastcgi.log" 2>&1 &
pids=$!
nginx -c "$run/nginx.conf" -p "$run" &
pids="$pids $!"
trap 'kill $pids 2>/dev/null' EXIT
trap 'exit 0' INT TERM
echo "QuaviNor on http://127.0.0.1:$port/default.aspx"
wait

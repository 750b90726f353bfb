#!/usr/bin/env bash
# Starts the work list site on this machine: PostgreSQL, then fastcgi-mono-server4 (Mono's ASP.NET
# host) behind nginx, all on 127.0.0.1. Build first (see README). PORT sets nginx's port (8080).
set -eu
cd "$(dirname "$0")"
root=$PWD/src
port=${PORT:-8080}
# a site this script started before is ended first, by the ids it wrote
[ -f /tmp/labresult-fastcgi.pid ] && kill "$(cat /tmp/labresult-fastcgi.pid)" 2>/dev/null || true
[ -f /tmp/labresult-nginx.pid ] && kill "$(cat /tmp/labresult-nginx.pid)" 2>/dev/null || true
sleep 1
pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start
# the page reads Server.MapPath("~") & "\html\": MONO_IOMAP lets those backslashes stand
MONO_IOMAP=all nohup fastcgi-mono-server4 --applications=/:"$root" --socket=tcp:127.0.0.1:9000 >/tmp/labresult-fastcgi.log 2>&1 &
echo $! >/tmp/labresult-fastcgi.pid
cat >/tmp/labresult-nginx.conf <<CONF
pid /tmp/labresult-nginx.pid;
error_log /tmp/labresult-nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        root $root;
        location /javascript/ { root /usr/share; }
        location / {
            fastcgi_split_path_info ^(.+\.aspx)(/.*)$;
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO \$fastcgi_path_info;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c /tmp/labresult-nginx.conf
for i in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$port/Login.aspx" && break
    sleep 1
done
echo "Work list: http://127.0.0.1:$port/Login.aspx?UserCode=U1&HoCode=H1&OutletCode=L1&UserName=lab%20user"

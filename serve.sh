#!/usr/bin/env bash
# Serves one site at http://127.0.0.1:PORT/ until stopped: nginx in front of fastcgi-mono-server4,
# with a configuration written into a temporary folder. Build first (see README.md).
# Usage: ./serve.sh 001_UltimateCalendarVB|002_UltimateCalendarCS [PORT]
set -e
site=$(cd "$(dirname "$0")/$1/src" && pwd)
port=${2:-8080}
tmp=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$tmp"' EXIT INT TERM
cat > "$tmp/nginx.conf" <<CONF
daemon off;
user root;
pid $tmp/nginx.pid;
error_log $tmp/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $tmp/body;
    fastcgi_temp_path $tmp/fastcgi;
    server {
        listen 127.0.0.1:$port;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME $site\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$tmp/mono.sock;
        }
    }
}
CONF
LANG=en_US.UTF-8 MONO_IOMAP=all fastcgi-mono-server4 --applications=/:"$site" --socket=unix:"$tmp/mono.sock" &
nginx -c "$tmp/nginx.conf" &
echo "Serving $1 at http://127.0.0.1:$port/"
wait -n

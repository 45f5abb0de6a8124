#!/bin/bash
# Serves src/ on 127.0.0.1:PORT (default 8080): nginx passes every request over FastCGI to Mono's
# FastCGI server. Creates src/App_Data/EMR.db from EMR.sql when it is missing. Ctrl-C stops both.
set -e
port=${1:-8080}
site=$(cd "$(dirname "$0")/src" && pwd)
run=$(mktemp -d)
[ -f "$site/App_Data/EMR.db" ] || sqlite3 "$site/App_Data/EMR.db" < "$site/App_Data/EMR.sql"
cat > "$run/nginx.conf" <<CONF
user root;
daemon off;
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        location ~* ^/app_data/ {
            return 404;
        }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME $site\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$run/mono.sock;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$site" /socket=unix /filename="$run/mono.sock" &
mono=$!
nginx -p "$run" -c "$run/nginx.conf" &
nginx=$!
trap 'kill $nginx $mono 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
wait

#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:$PORT/ (PORT defaults to 8080) with Mono's fastcgi-mono-server4
# behind nginx. With no arguments it serves until stopped (Ctrl-C); with a command, it runs that command against the
# started site (SITE_URL names it) and stops. Both servers stop when this script ends.
set -eu
cd "$(dirname "$0")"
PORT=${PORT:-8080}
export SITE_URL="http://127.0.0.1:$PORT"
dotnet build src/App.vbproj -nologo -v q
run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$((PORT + 1));
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$((PORT + 1)) &
nginx -p "$run" -c "$run/nginx.conf" -g 'daemon off;' &
for _ in $(seq 90); do
    curl -sf -o /dev/null "$SITE_URL/AccountStatementRequest.aspx" && break
    sleep 1
done
echo "Serving $SITE_URL/AccountStatementRequest.aspx"
if [ $# -gt 0 ]; then "$@"; else wait; fi
